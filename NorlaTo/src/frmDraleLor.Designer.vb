<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDraleLor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewRecentFilesItem0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditLockUnlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewZoomToFit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewFront = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewIsometric = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowLineofAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowOverPins = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowHobTip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewShowAssyReadout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewShowWarningsReadout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewShowXYReadout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolbars = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertSpur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertBevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertWormGearSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertSprocket = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertGearBelt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertPulley = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertSplineExternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertSplineInternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertAcmeScrew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertPlanet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertExisting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCompanyStandard1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCompanyStandard2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCompanyStandard3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCPISpline = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCPIWorm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSilentChain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSchematic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDeviations = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSizing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsYourGear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADCreatePart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADCreateWormWheel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADEditModels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADToothProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADSketchSpline = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADAnnotations = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCADDXFTeeth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADDXFSketch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCADPartTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCADAssemblyTemplate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSpurSizing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpYourGear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpRegistration = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolbarsView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolbarsStandardViews = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolbarsStandard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolbarsInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolbarsSimulation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsStandard = New System.Windows.Forms.ToolStrip()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsView = New System.Windows.Forms.ToolStrip()
        Me.tsbZoomToFit = New System.Windows.Forms.ToolStripButton()
        Me.tsStandardViews = New System.Windows.Forms.ToolStrip()
        Me.tsbFront = New System.Windows.Forms.ToolStripButton()
        Me.tsbTop = New System.Windows.Forms.ToolStripButton()
        Me.tsbRight = New System.Windows.Forms.ToolStripButton()
        Me.tsbIsometric = New System.Windows.Forms.ToolStripButton()
        Me.tsInsert = New System.Windows.Forms.ToolStrip()
        Me.tsbInsertSpur = New System.Windows.Forms.ToolStripButton()
        Me.tsbInsertBevel = New System.Windows.Forms.ToolStripButton()
        Me.tsbInsertWorm = New System.Windows.Forms.ToolStripButton()
        Me.tsSimulation = New System.Windows.Forms.ToolStrip()
        Me.cboActivePart = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbIndexBack = New System.Windows.Forms.ToolStripButton()
        Me.btnStepNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbAnimate = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.PartTree = New System.Windows.Forms.TreeView()
        Me.grdData = New System.Windows.Forms.PropertyGrid()
        Me.picScreen = New System.Windows.Forms.PictureBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrStep = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.picScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuInsert, Me.mnuTools, Me.mnuCAD, Me.mnuHelp})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileSave, Me.mnuFileSaveAs, Me.mnuFileImport, Me.mnuFileSep1, Me.mnuNewRecentFilesItem0, Me.mnuNewRecentFilesItem1, Me.mnuNewRecentFilesItem2, Me.mnuNewRecentFilesItem3, Me.mnuNewRecentFilesItem4, Me.mnuNewRecentFilesItem5, Me.mnuNewRecentFilesItem6, Me.mnuNewRecentFilesItem7, Me.mnuNewRecentFilesItem8, Me.mnuNewRecentFilesItem9, Me.mnuFileSep2, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Name = "mnuFileNew"
        Me.mnuFileNew.Text = "&New"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.Text = "&Open..."
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.Text = "&Save"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
        Me.mnuFileSaveAs.Text = "Save &As..."
        '
        'mnuFileImport
        '
        Me.mnuFileImport.Name = "mnuFileImport"
        Me.mnuFileImport.Text = "&Import Design File..."
        '
        'mnuFileSep1
        '
        Me.mnuFileSep1.Name = "mnuFileSep1"
        '
        'mnuNewRecentFilesItem0
        '
        Me.mnuNewRecentFilesItem0.Name = "mnuNewRecentFilesItem0"
        Me.mnuNewRecentFilesItem0.Text = ""
        Me.mnuNewRecentFilesItem0.Visible = False
        '
        'mnuNewRecentFilesItem1
        '
        Me.mnuNewRecentFilesItem1.Name = "mnuNewRecentFilesItem1"
        Me.mnuNewRecentFilesItem1.Text = ""
        Me.mnuNewRecentFilesItem1.Visible = False
        '
        'mnuNewRecentFilesItem2
        '
        Me.mnuNewRecentFilesItem2.Name = "mnuNewRecentFilesItem2"
        Me.mnuNewRecentFilesItem2.Text = ""
        Me.mnuNewRecentFilesItem2.Visible = False
        '
        'mnuNewRecentFilesItem3
        '
        Me.mnuNewRecentFilesItem3.Name = "mnuNewRecentFilesItem3"
        Me.mnuNewRecentFilesItem3.Text = ""
        Me.mnuNewRecentFilesItem3.Visible = False
        '
        'mnuNewRecentFilesItem4
        '
        Me.mnuNewRecentFilesItem4.Name = "mnuNewRecentFilesItem4"
        Me.mnuNewRecentFilesItem4.Text = ""
        Me.mnuNewRecentFilesItem4.Visible = False
        '
        'mnuNewRecentFilesItem5
        '
        Me.mnuNewRecentFilesItem5.Name = "mnuNewRecentFilesItem5"
        Me.mnuNewRecentFilesItem5.Text = ""
        Me.mnuNewRecentFilesItem5.Visible = False
        '
        'mnuNewRecentFilesItem6
        '
        Me.mnuNewRecentFilesItem6.Name = "mnuNewRecentFilesItem6"
        Me.mnuNewRecentFilesItem6.Text = ""
        Me.mnuNewRecentFilesItem6.Visible = False
        '
        'mnuNewRecentFilesItem7
        '
        Me.mnuNewRecentFilesItem7.Name = "mnuNewRecentFilesItem7"
        Me.mnuNewRecentFilesItem7.Text = ""
        Me.mnuNewRecentFilesItem7.Visible = False
        '
        'mnuNewRecentFilesItem8
        '
        Me.mnuNewRecentFilesItem8.Name = "mnuNewRecentFilesItem8"
        Me.mnuNewRecentFilesItem8.Text = ""
        Me.mnuNewRecentFilesItem8.Visible = False
        '
        'mnuNewRecentFilesItem9
        '
        Me.mnuNewRecentFilesItem9.Name = "mnuNewRecentFilesItem9"
        Me.mnuNewRecentFilesItem9.Text = ""
        Me.mnuNewRecentFilesItem9.Visible = False
        '
        'mnuFileSep2
        '
        Me.mnuFileSep2.Name = "mnuFileSep2"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditLockUnlock})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditLockUnlock
        '
        Me.mnuEditLockUnlock.Name = "mnuEditLockUnlock"
        Me.mnuEditLockUnlock.Text = "&Lock/Unlock Component..."
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewZoomToFit, Me.mnuViewFront, Me.mnuViewTop, Me.mnuViewRight, Me.mnuViewIsometric, Me.mnuViewSep1, Me.mnuShowLineofAction, Me.mnuShowOverPins, Me.mnuShowHobTip, Me.mnuViewShowAssyReadout, Me.mnuViewShowWarningsReadout, Me.mnuViewShowXYReadout, Me.mnuViewToolbars})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Text = "&View"
        '
        'mnuViewZoomToFit
        '
        Me.mnuViewZoomToFit.Name = "mnuViewZoomToFit"
        Me.mnuViewZoomToFit.Text = "&Zoom to Fit"
        '
        'mnuViewFront
        '
        Me.mnuViewFront.Name = "mnuViewFront"
        Me.mnuViewFront.Text = "&Front"
        '
        'mnuViewTop
        '
        Me.mnuViewTop.Name = "mnuViewTop"
        Me.mnuViewTop.Text = "&Top"
        '
        'mnuViewRight
        '
        Me.mnuViewRight.Name = "mnuViewRight"
        Me.mnuViewRight.Text = "&Right"
        '
        'mnuViewIsometric
        '
        Me.mnuViewIsometric.Name = "mnuViewIsometric"
        Me.mnuViewIsometric.Text = "&Isometric"
        '
        'mnuViewSep1
        '
        Me.mnuViewSep1.Name = "mnuViewSep1"
        '
        'mnuShowLineofAction
        '
        Me.mnuShowLineofAction.Name = "mnuShowLineofAction"
        Me.mnuShowLineofAction.Text = "Show Line of Action"
        Me.mnuShowLineofAction.CheckOnClick = True
        '
        'mnuShowOverPins
        '
        Me.mnuShowOverPins.Name = "mnuShowOverPins"
        Me.mnuShowOverPins.Text = "Show Over Pins"
        Me.mnuShowOverPins.CheckOnClick = True
        '
        'mnuShowHobTip
        '
        Me.mnuShowHobTip.Name = "mnuShowHobTip"
        Me.mnuShowHobTip.Text = "Show Hob Tip on Racks"
        Me.mnuShowHobTip.CheckOnClick = True
        '
        'mnuViewShowAssyReadout
        '
        Me.mnuViewShowAssyReadout.Name = "mnuViewShowAssyReadout"
        Me.mnuViewShowAssyReadout.Text = "Show Assembly Readout"
        Me.mnuViewShowAssyReadout.CheckOnClick = True
        '
        'mnuViewShowWarningsReadout
        '
        Me.mnuViewShowWarningsReadout.Name = "mnuViewShowWarningsReadout"
        Me.mnuViewShowWarningsReadout.Text = "Show Warnings Readout"
        Me.mnuViewShowWarningsReadout.CheckOnClick = True
        '
        'mnuViewShowXYReadout
        '
        Me.mnuViewShowXYReadout.Name = "mnuViewShowXYReadout"
        Me.mnuViewShowXYReadout.Text = "Show XY Readout"
        Me.mnuViewShowXYReadout.CheckOnClick = True
        '
        'mnuViewToolbars
        '
        Me.mnuViewToolbars.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewToolbarsView, Me.mnuViewToolbarsStandardViews, Me.mnuViewToolbarsStandard, Me.mnuViewToolbarsInsert, Me.mnuViewToolbarsSimulation})
        Me.mnuViewToolbars.Name = "mnuViewToolbars"
        Me.mnuViewToolbars.Text = "Toolbars"
        '
        'mnuInsert
        '
        Me.mnuInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInsertSpur, Me.mnuInsertBevel, Me.mnuInsertWormGearSet, Me.mnuInsertSprocket, Me.mnuInsertGearBelt, Me.mnuInsertPulley, Me.mnuInsertSplineExternal, Me.mnuInsertSplineInternal, Me.mnuInsertAcmeScrew, Me.mnuInsertPlanet, Me.mnuInsertExisting})
        Me.mnuInsert.Name = "mnuInsert"
        Me.mnuInsert.Text = "&Insert"
        '
        'mnuInsertSpur
        '
        Me.mnuInsertSpur.Name = "mnuInsertSpur"
        Me.mnuInsertSpur.Text = "&Spur Gear..."
        '
        'mnuInsertBevel
        '
        Me.mnuInsertBevel.Name = "mnuInsertBevel"
        Me.mnuInsertBevel.Text = "&Bevel Gear..."
        '
        'mnuInsertWormGearSet
        '
        Me.mnuInsertWormGearSet.Name = "mnuInsertWormGearSet"
        Me.mnuInsertWormGearSet.Text = "&Worm Gear Set..."
        '
        'mnuInsertSprocket
        '
        Me.mnuInsertSprocket.Name = "mnuInsertSprocket"
        Me.mnuInsertSprocket.Text = "Roller Chain S&procket..."
        '
        'mnuInsertGearBelt
        '
        Me.mnuInsertGearBelt.Name = "mnuInsertGearBelt"
        Me.mnuInsertGearBelt.Text = "&Timing Belt Pulley..."
        '
        'mnuInsertPulley
        '
        Me.mnuInsertPulley.Name = "mnuInsertPulley"
        Me.mnuInsertPulley.Text = "&V-Belt Pulley..."
        '
        'mnuInsertSplineExternal
        '
        Me.mnuInsertSplineExternal.Name = "mnuInsertSplineExternal"
        Me.mnuInsertSplineExternal.Text = "&External Spline..."
        '
        'mnuInsertSplineInternal
        '
        Me.mnuInsertSplineInternal.Name = "mnuInsertSplineInternal"
        Me.mnuInsertSplineInternal.Text = "I&nternal Spline..."
        '
        'mnuInsertAcmeScrew
        '
        Me.mnuInsertAcmeScrew.Name = "mnuInsertAcmeScrew"
        Me.mnuInsertAcmeScrew.Text = "&ACME Screw Thread Set..."
        '
        'mnuInsertPlanet
        '
        Me.mnuInsertPlanet.Name = "mnuInsertPlanet"
        Me.mnuInsertPlanet.Text = "P&lanetary Set..."
        '
        'mnuInsertExisting
        '
        Me.mnuInsertExisting.Name = "mnuInsertExisting"
        Me.mnuInsertExisting.Text = "Existing &Component..."
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsOptions, Me.mnuToolsCompanyStandard1, Me.mnuToolsCompanyStandard2, Me.mnuToolsCompanyStandard3, Me.mnuToolsCPISpline, Me.mnuToolsCPIWorm, Me.mnuToolsSilentChain, Me.mnuToolsSchematic, Me.mnuToolsDeviations, Me.mnuToolsSizing, Me.mnuToolsYourGear})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsOptions
        '
        Me.mnuToolsOptions.Name = "mnuToolsOptions"
        Me.mnuToolsOptions.Text = "&Options"
        '
        'mnuToolsCompanyStandard1
        '
        Me.mnuToolsCompanyStandard1.Name = "mnuToolsCompanyStandard1"
        Me.mnuToolsCompanyStandard1.Text = "Company Standard &1"
        '
        'mnuToolsCompanyStandard2
        '
        Me.mnuToolsCompanyStandard2.Name = "mnuToolsCompanyStandard2"
        Me.mnuToolsCompanyStandard2.Text = "Company Standard &2"
        '
        'mnuToolsCompanyStandard3
        '
        Me.mnuToolsCompanyStandard3.Name = "mnuToolsCompanyStandard3"
        Me.mnuToolsCompanyStandard3.Text = "Company Standard &3"
        '
        'mnuToolsCPISpline
        '
        Me.mnuToolsCPISpline.Name = "mnuToolsCPISpline"
        Me.mnuToolsCPISpline.Text = "CPI &Spline..."
        '
        'mnuToolsCPIWorm
        '
        Me.mnuToolsCPIWorm.Name = "mnuToolsCPIWorm"
        Me.mnuToolsCPIWorm.Text = "CPI &Worm..."
        '
        'mnuToolsSilentChain
        '
        Me.mnuToolsSilentChain.Name = "mnuToolsSilentChain"
        Me.mnuToolsSilentChain.Text = "Silent &Chain Sprocket..."
        '
        'mnuToolsSchematic
        '
        Me.mnuToolsSchematic.Name = "mnuToolsSchematic"
        Me.mnuToolsSchematic.Text = "Sc&hematic..."
        '
        'mnuToolsDeviations
        '
        Me.mnuToolsDeviations.Name = "mnuToolsDeviations"
        Me.mnuToolsDeviations.Text = "Spline &Deviations..."
        '
        'mnuToolsSizing
        '
        Me.mnuToolsSizing.Name = "mnuToolsSizing"
        Me.mnuToolsSizing.Text = "Spur Si&zing..."
        '
        'mnuToolsYourGear
        '
        Me.mnuToolsYourGear.Name = "mnuToolsYourGear"
        Me.mnuToolsYourGear.Text = "&YourGear Interface..."
        '
        'mnuCAD
        '
        Me.mnuCAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCADCreatePart, Me.mnuCADCreateWormWheel, Me.mnuCADEditModels, Me.mnuCADToothProfile, Me.mnuCADSketchSpline, Me.mnuCADAnnotations, Me.mnuCADSep1, Me.mnuCADDXFTeeth, Me.mnuCADDXFSketch, Me.mnuCADSep2, Me.mnuCADPartTemplate, Me.mnuCADAssemblyTemplate})
        Me.mnuCAD.Name = "mnuCAD"
        Me.mnuCAD.Text = "&CAD"
        '
        'mnuCADCreatePart
        '
        Me.mnuCADCreatePart.Name = "mnuCADCreatePart"
        Me.mnuCADCreatePart.Text = "&Create Part"
        '
        'mnuCADCreateWormWheel
        '
        Me.mnuCADCreateWormWheel.Name = "mnuCADCreateWormWheel"
        Me.mnuCADCreateWormWheel.Text = "Create Worm &Wheel (Cavity Cut)"
        '
        'mnuCADEditModels
        '
        Me.mnuCADEditModels.Name = "mnuCADEditModels"
        Me.mnuCADEditModels.Text = "&Edit Models..."
        '
        'mnuCADToothProfile
        '
        Me.mnuCADToothProfile.Name = "mnuCADToothProfile"
        Me.mnuCADToothProfile.Text = "&Tooth Profile into Sketch"
        '
        'mnuCADSketchSpline
        '
        Me.mnuCADSketchSpline.Name = "mnuCADSketchSpline"
        Me.mnuCADSketchSpline.Text = "&Sketch Spline..."
        '
        'mnuCADAnnotations
        '
        Me.mnuCADAnnotations.Name = "mnuCADAnnotations"
        Me.mnuCADAnnotations.Text = "Insert Assembly &Notes"
        '
        'mnuCADSep1
        '
        Me.mnuCADSep1.Name = "mnuCADSep1"
        '
        'mnuCADDXFTeeth
        '
        Me.mnuCADDXFTeeth.Name = "mnuCADDXFTeeth"
        Me.mnuCADDXFTeeth.Text = "DXF of &Teeth..."
        '
        'mnuCADDXFSketch
        '
        Me.mnuCADDXFSketch.Name = "mnuCADDXFSketch"
        Me.mnuCADDXFSketch.Text = "DXF of S&ketch..."
        '
        'mnuCADSep2
        '
        Me.mnuCADSep2.Name = "mnuCADSep2"
        '
        'mnuCADPartTemplate
        '
        Me.mnuCADPartTemplate.Name = "mnuCADPartTemplate"
        Me.mnuCADPartTemplate.Text = "Set &Part Template..."
        '
        'mnuCADAssemblyTemplate
        '
        Me.mnuCADAssemblyTemplate.Name = "mnuCADAssemblyTemplate"
        Me.mnuCADAssemblyTemplate.Text = "Set &Assembly Template..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpSpurSizing, Me.mnuHelpYourGear, Me.mnuHelpAbout, Me.mnuHelpRegistration})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpSpurSizing
        '
        Me.mnuHelpSpurSizing.Name = "mnuHelpSpurSizing"
        Me.mnuHelpSpurSizing.Text = "Spur &Sizing Manual"
        '
        'mnuHelpYourGear
        '
        Me.mnuHelpYourGear.Name = "mnuHelpYourGear"
        Me.mnuHelpYourGear.Text = "&YourGear Interface Manual"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Text = "&About DraleLor"
        '
        'mnuHelpRegistration
        '
        Me.mnuHelpRegistration.Name = "mnuHelpRegistration"
        Me.mnuHelpRegistration.Text = "&Registration..."
        '
        'mnuViewToolbarsView
        '
        Me.mnuViewToolbarsView.Name = "mnuViewToolbarsView"
        Me.mnuViewToolbarsView.Text = "View"
        Me.mnuViewToolbarsView.CheckOnClick = True
        '
        'mnuViewToolbarsStandardViews
        '
        Me.mnuViewToolbarsStandardViews.Name = "mnuViewToolbarsStandardViews"
        Me.mnuViewToolbarsStandardViews.Text = "Standard Views"
        Me.mnuViewToolbarsStandardViews.CheckOnClick = True
        '
        'mnuViewToolbarsStandard
        '
        Me.mnuViewToolbarsStandard.Name = "mnuViewToolbarsStandard"
        Me.mnuViewToolbarsStandard.Text = "Standard"
        Me.mnuViewToolbarsStandard.CheckOnClick = True
        '
        'mnuViewToolbarsInsert
        '
        Me.mnuViewToolbarsInsert.Name = "mnuViewToolbarsInsert"
        Me.mnuViewToolbarsInsert.Text = "Insert"
        Me.mnuViewToolbarsInsert.CheckOnClick = True
        '
        'mnuViewToolbarsSimulation
        '
        Me.mnuViewToolbarsSimulation.Name = "mnuViewToolbarsSimulation"
        Me.mnuViewToolbarsSimulation.Text = "Simulation"
        Me.mnuViewToolbarsSimulation.CheckOnClick = True
        '
        'tsSimulation
        '
        Me.tsSimulation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cboActivePart, Me.tsbIndexBack, Me.btnStepNext, Me.tsbAnimate})
        Me.tsSimulation.Name = "tsSimulation"
        '
        'cboActivePart
        '
        Me.cboActivePart.Name = "cboActivePart"
        Me.cboActivePart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActivePart.Size = New System.Drawing.Size(200, 25)
        '
        'tsbIndexBack
        '
        Me.tsbIndexBack.Name = "tsbIndexBack"
        Me.tsbIndexBack.Text = "<"
        Me.tsbIndexBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'btnStepNext
        '
        Me.btnStepNext.Name = "btnStepNext"
        Me.btnStepNext.Text = "Step >"
        Me.btnStepNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsbAnimate
        '
        Me.tsbAnimate.Name = "tsbAnimate"
        Me.tsbAnimate.Text = "Animate"
        Me.tsbAnimate.CheckOnClick = True
        Me.tsbAnimate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsInsert
        '
        Me.tsInsert.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbInsertSpur, Me.tsbInsertBevel, Me.tsbInsertWorm})
        Me.tsInsert.Name = "tsInsert"
        '
        'tsbInsertSpur
        '
        Me.tsbInsertSpur.Name = "tsbInsertSpur"
        Me.tsbInsertSpur.Text = "Spur"
        Me.tsbInsertSpur.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsbInsertBevel
        '
        Me.tsbInsertBevel.Name = "tsbInsertBevel"
        Me.tsbInsertBevel.Text = "Bevel"
        Me.tsbInsertBevel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsbInsertWorm
        '
        Me.tsbInsertWorm.Name = "tsbInsertWorm"
        Me.tsbInsertWorm.Text = "Worm"
        Me.tsbInsertWorm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsStandardViews
        '
        Me.tsStandardViews.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFront, Me.tsbTop, Me.tsbRight, Me.tsbIsometric})
        Me.tsStandardViews.Name = "tsStandardViews"
        '
        'tsbFront
        '
        Me.tsbFront.Name = "tsbFront"
        Me.tsbFront.Text = "Front"
        Me.tsbFront.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsbTop
        '
        Me.tsbTop.Name = "tsbTop"
        Me.tsbTop.Text = "Top"
        Me.tsbTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsbRight
        '
        Me.tsbRight.Name = "tsbRight"
        Me.tsbRight.Text = "Right"
        Me.tsbRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsbIsometric
        '
        Me.tsbIsometric.Name = "tsbIsometric"
        Me.tsbIsometric.Text = "Isometric"
        Me.tsbIsometric.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsView
        '
        Me.tsView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbZoomToFit})
        Me.tsView.Name = "tsView"
        '
        'tsbZoomToFit
        '
        Me.tsbZoomToFit.Name = "tsbZoomToFit"
        Me.tsbZoomToFit.Text = "Zoom to Fit"
        Me.tsbZoomToFit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsStandard
        '
        Me.tsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNew, Me.tsbOpen, Me.tsbSave})
        Me.tsStandard.Name = "tsStandard"
        '
        'tsbNew
        '
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Text = "New"
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsbOpen
        '
        Me.tsbOpen.Name = "tsbOpen"
        Me.tsbOpen.Text = "Open"
        Me.tsbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'tsbSave
        '
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Text = "Save"
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.picScreen)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 600)
        Me.SplitContainer1.SplitterDistance = 320
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer2.Panel1.Controls.Add(Me.PartTree)
        Me.SplitContainer2.Panel2.Controls.Add(Me.grdData)
        Me.SplitContainer2.Size = New System.Drawing.Size(320, 600)
        Me.SplitContainer2.SplitterDistance = 150
        '
        'PartTree
        '
        Me.PartTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PartTree.HideSelection = False
        Me.PartTree.Name = "PartTree"
        '
        'grdData
        '
        Me.grdData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdData.Name = "grdData"
        '
        'picScreen
        '
        Me.picScreen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picScreen.Name = "picScreen"
        Me.picScreen.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "DraleLor Component *.gtc|*.gtc|DraleLor Assembly *.gtqasm|*.gtqasm"
        '
        'tmrStep
        '
        Me.tmrStep.Interval = 64
        '
        'frmDraleLor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsSimulation)
        Me.Controls.Add(Me.tsInsert)
        Me.Controls.Add(Me.tsStandardViews)
        Me.Controls.Add(Me.tsView)
        Me.Controls.Add(Me.tsStandard)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmDraleLor"
        Me.Text = "DraleLor"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.picScreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewRecentFilesItem0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditLockUnlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoomToFit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFront As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewIsometric As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowLineofAction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowOverPins As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowHobTip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewShowAssyReadout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewShowWarningsReadout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewShowXYReadout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolbars As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertSpur As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertBevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertWormGearSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertSprocket As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertGearBelt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertPulley As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertSplineExternal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertSplineInternal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertAcmeScrew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertPlanet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertExisting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCompanyStandard1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCompanyStandard2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCompanyStandard3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCPISpline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCPIWorm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsSilentChain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsSchematic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDeviations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsSizing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsYourGear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCAD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADCreatePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADCreateWormWheel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADEditModels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADToothProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADSketchSpline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADAnnotations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCADDXFTeeth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADDXFSketch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCADPartTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCADAssemblyTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSpurSizing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpYourGear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpRegistration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolbarsView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolbarsStandardViews As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolbarsStandard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolbarsInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolbarsSimulation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsView As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbZoomToFit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsStandardViews As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbFront As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbTop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbIsometric As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsInsert As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbInsertSpur As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInsertBevel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInsertWorm As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSimulation As System.Windows.Forms.ToolStrip
    Friend WithEvents cboActivePart As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbIndexBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnStepNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAnimate As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents PartTree As System.Windows.Forms.TreeView
    Friend WithEvents grdData As System.Windows.Forms.PropertyGrid
    Friend WithEvents picScreen As System.Windows.Forms.PictureBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tmrStep As System.Windows.Forms.Timer
End Class
