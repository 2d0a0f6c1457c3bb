Partial Class frmYourGear
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYourGear))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileSetasDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenYourGearInterface = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveYourGearInterface = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveYourGearInterfaceAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileCapture = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddPropertyComponent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddPropertyAssemblyPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddComponent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddAssemblyPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddBackgroundImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditEnableDrag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditShowBoxNames = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditRemoveProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRemoveComponent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRemoveAllAP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditLabelVisible = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditLabelText = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCommonProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCommonPropertyTrue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCommonPropertyFalse = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditToolTipText = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditPropertyMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditPropertyMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRemoveBackgroundImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEditRemoveBackgroundImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditBackgroundLayoutStyle = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsKeepOnTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsConvert2FreeForm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSamplesDiameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSamplesInspection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSamplesModification = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSamplesSchematic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSamplesTurk = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSamplesDeutsch = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpOpenPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColaborateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpCollaborateSubmit = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuContextEnableDrag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextLabelEditText = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextLabelVisible = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextCommonProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuContextAddComponent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextAddProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextAddForComponent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextAddForAssembly = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMovePropertyUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMovePropertyDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuContextRemoveComponent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContextRemoveProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTipYGI = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.mnuAdd, Me.mnuEdit, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(695, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.ToolStripSeparator2, Me.mnuFileSetasDefault, Me.ToolStripSeparator3, Me.mnuOpenYourGearInterface, Me.mnuSaveYourGearInterface, Me.mnuSaveYourGearInterfaceAs, Me.ToolStripSeparator9, Me.mnuFileCapture, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Name = "mnuFileNew"
        Me.mnuFileNew.Size = New System.Drawing.Size(295, 22)
        Me.mnuFileNew.Text = "New"
        Me.mnuFileNew.ToolTipText = "Clear the screen and start a new YourGear Interface."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(292, 6)
        '
        'mnuFileSetasDefault
        '
        Me.mnuFileSetasDefault.Name = "mnuFileSetasDefault"
        Me.mnuFileSetasDefault.Size = New System.Drawing.Size(295, 22)
        Me.mnuFileSetasDefault.Text = "Set as Default"
        Me.mnuFileSetasDefault.ToolTipText = "Sets the currect YourGear Interface as the default interface."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(292, 6)
        '
        'mnuOpenYourGearInterface
        '
        Me.mnuOpenYourGearInterface.Name = "mnuOpenYourGearInterface"
        Me.mnuOpenYourGearInterface.Size = New System.Drawing.Size(295, 22)
        Me.mnuOpenYourGearInterface.Text = "Open a YourGear Interface"
        '
        'mnuSaveYourGearInterface
        '
        Me.mnuSaveYourGearInterface.Name = "mnuSaveYourGearInterface"
        Me.mnuSaveYourGearInterface.Size = New System.Drawing.Size(295, 22)
        Me.mnuSaveYourGearInterface.Text = "Save YourGear Interface"
        Me.mnuSaveYourGearInterface.ToolTipText = "Saves this YourGear Interface"
        '
        'mnuSaveYourGearInterfaceAs
        '
        Me.mnuSaveYourGearInterfaceAs.Name = "mnuSaveYourGearInterfaceAs"
        Me.mnuSaveYourGearInterfaceAs.Size = New System.Drawing.Size(295, 22)
        Me.mnuSaveYourGearInterfaceAs.Text = "Save YourGear Interface As..."
        Me.mnuSaveYourGearInterfaceAs.ToolTipText = "Saves this YourGear Interface under a new name."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(292, 6)
        '
        'mnuFileCapture
        '
        Me.mnuFileCapture.Name = "mnuFileCapture"
        Me.mnuFileCapture.Size = New System.Drawing.Size(295, 22)
        Me.mnuFileCapture.Text = "Capture YourGear Screen to the Clipboard"
        Me.mnuFileCapture.ToolTipText = "Captures the image of this YourGear Interface to the Clipboard to be pasted to ano" &
    "ther program like Paint."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(292, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        Me.ExitToolStripMenuItem.ToolTipText = "Close this YourGear Interface"
        '
        'mnuAdd
        '
        Me.mnuAdd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddProperty, Me.ToolStripSeparator5, Me.mnuAddComponent, Me.mnuAddAssemblyPosition, Me.ToolStripSeparator4, Me.mnuAddBackgroundImage})
        Me.mnuAdd.Enabled = False
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Size = New System.Drawing.Size(41, 20)
        Me.mnuAdd.Text = "Add"
        '
        'mnuAddProperty
        '
        Me.mnuAddProperty.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddPropertyComponent, Me.mnuAddPropertyAssemblyPosition})
        Me.mnuAddProperty.Name = "mnuAddProperty"
        Me.mnuAddProperty.Size = New System.Drawing.Size(183, 22)
        Me.mnuAddProperty.Text = "Property"
        '
        'mnuAddPropertyComponent
        '
        Me.mnuAddPropertyComponent.Name = "mnuAddPropertyComponent"
        Me.mnuAddPropertyComponent.Size = New System.Drawing.Size(200, 22)
        Me.mnuAddPropertyComponent.Text = "For Component..."
        Me.mnuAddPropertyComponent.ToolTipText = "Opens a dialog window to add a component property to the interface."
        '
        'mnuAddPropertyAssemblyPosition
        '
        Me.mnuAddPropertyAssemblyPosition.Name = "mnuAddPropertyAssemblyPosition"
        Me.mnuAddPropertyAssemblyPosition.Size = New System.Drawing.Size(200, 22)
        Me.mnuAddPropertyAssemblyPosition.Text = "For Assembly Position..."
        Me.mnuAddPropertyAssemblyPosition.ToolTipText = "Opens a dialog window to add a assembly position property to the interface."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(180, 6)
        '
        'mnuAddComponent
        '
        Me.mnuAddComponent.Name = "mnuAddComponent"
        Me.mnuAddComponent.Size = New System.Drawing.Size(183, 22)
        Me.mnuAddComponent.Text = "Component"
        Me.mnuAddComponent.ToolTipText = "Adds a Component to the interface"
        '
        'mnuAddAssemblyPosition
        '
        Me.mnuAddAssemblyPosition.Name = "mnuAddAssemblyPosition"
        Me.mnuAddAssemblyPosition.Size = New System.Drawing.Size(183, 22)
        Me.mnuAddAssemblyPosition.Text = "Assembly Position"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(180, 6)
        '
        'mnuAddBackgroundImage
        '
        Me.mnuAddBackgroundImage.Name = "mnuAddBackgroundImage"
        Me.mnuAddBackgroundImage.Size = New System.Drawing.Size(183, 22)
        Me.mnuAddBackgroundImage.Text = "Background Image..."
        Me.mnuAddBackgroundImage.ToolTipText = "Opens a dialog box to select a background image."
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditRefresh, Me.mnuEditReload, Me.ToolStripSeparator8, Me.mnuEditEnableDrag, Me.mnuEditShowBoxNames, Me.ToolStripSeparator6, Me.mnuEditRemoveProperty, Me.mnuEditRemoveComponent, Me.mnuEditRemoveAllAP, Me.ToolStripSeparator7, Me.LabelToolStripMenuItem, Me.mnuEditProperty, Me.mnuEditRemoveBackgroundImage})
        Me.mnuEdit.Enabled = False
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "Edit"
        '
        'mnuEditRefresh
        '
        Me.mnuEditRefresh.Name = "mnuEditRefresh"
        Me.mnuEditRefresh.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditRefresh.Text = "Refresh"
        Me.mnuEditRefresh.ToolTipText = "Forces a refresh of the data"
        '
        'mnuEditReload
        '
        Me.mnuEditReload.Name = "mnuEditReload"
        Me.mnuEditReload.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditReload.Text = "Reload"
        Me.mnuEditReload.ToolTipText = "Reloads the data, might change the selected components."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(236, 6)
        '
        'mnuEditEnableDrag
        '
        Me.mnuEditEnableDrag.CheckOnClick = True
        Me.mnuEditEnableDrag.Name = "mnuEditEnableDrag"
        Me.mnuEditEnableDrag.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditEnableDrag.Text = "Enable Drag"
        Me.mnuEditEnableDrag.ToolTipText = "Turns on or off the ability to drag the boxes."
        '
        'mnuEditShowBoxNames
        '
        Me.mnuEditShowBoxNames.CheckOnClick = True
        Me.mnuEditShowBoxNames.Name = "mnuEditShowBoxNames"
        Me.mnuEditShowBoxNames.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditShowBoxNames.Text = "Show Box Names"
        Me.mnuEditShowBoxNames.ToolTipText = "Shows the box names of each of the boxes."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(236, 6)
        '
        'mnuEditRemoveProperty
        '
        Me.mnuEditRemoveProperty.Name = "mnuEditRemoveProperty"
        Me.mnuEditRemoveProperty.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditRemoveProperty.Text = "Remove Property"
        Me.mnuEditRemoveProperty.ToolTipText = "Removes the last selected property."
        '
        'mnuEditRemoveComponent
        '
        Me.mnuEditRemoveComponent.Name = "mnuEditRemoveComponent"
        Me.mnuEditRemoveComponent.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditRemoveComponent.Text = "Remove Component"
        Me.mnuEditRemoveComponent.ToolTipText = "Removes the last added component."
        '
        'mnuEditRemoveAllAP
        '
        Me.mnuEditRemoveAllAP.Name = "mnuEditRemoveAllAP"
        Me.mnuEditRemoveAllAP.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditRemoveAllAP.Text = "Remove All Assembly Positions"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(236, 6)
        '
        'LabelToolStripMenuItem
        '
        Me.LabelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditLabelVisible, Me.mnuEditLabelText})
        Me.LabelToolStripMenuItem.Name = "LabelToolStripMenuItem"
        Me.LabelToolStripMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.LabelToolStripMenuItem.Text = "Label"
        '
        'mnuEditLabelVisible
        '
        Me.mnuEditLabelVisible.CheckOnClick = True
        Me.mnuEditLabelVisible.Name = "mnuEditLabelVisible"
        Me.mnuEditLabelVisible.Size = New System.Drawing.Size(139, 22)
        Me.mnuEditLabelVisible.Text = "Label Visible"
        Me.mnuEditLabelVisible.ToolTipText = "Turns on or off the label visibility."
        '
        'mnuEditLabelText
        '
        Me.mnuEditLabelText.Name = "mnuEditLabelText"
        Me.mnuEditLabelText.Size = New System.Drawing.Size(139, 22)
        Me.mnuEditLabelText.Text = "Edit Text"
        Me.mnuEditLabelText.ToolTipText = "Click to open a dialog box to edit the label text."
        '
        'mnuEditProperty
        '
        Me.mnuEditProperty.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditCommonProperty, Me.mnuEditToolTipText, Me.mnuEditPropertyMoveUp, Me.mnuEditPropertyMoveDown})
        Me.mnuEditProperty.Name = "mnuEditProperty"
        Me.mnuEditProperty.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditProperty.Text = "Property"
        '
        'mnuEditCommonProperty
        '
        Me.mnuEditCommonProperty.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditCommonPropertyTrue, Me.mnuEditCommonPropertyFalse})
        Me.mnuEditCommonProperty.Name = "mnuEditCommonProperty"
        Me.mnuEditCommonProperty.Size = New System.Drawing.Size(173, 22)
        Me.mnuEditCommonProperty.Text = "Common Property"
        '
        'mnuEditCommonPropertyTrue
        '
        Me.mnuEditCommonPropertyTrue.Name = "mnuEditCommonPropertyTrue"
        Me.mnuEditCommonPropertyTrue.Size = New System.Drawing.Size(100, 22)
        Me.mnuEditCommonPropertyTrue.Text = "True"
        '
        'mnuEditCommonPropertyFalse
        '
        Me.mnuEditCommonPropertyFalse.Name = "mnuEditCommonPropertyFalse"
        Me.mnuEditCommonPropertyFalse.Size = New System.Drawing.Size(100, 22)
        Me.mnuEditCommonPropertyFalse.Text = "False"
        '
        'mnuEditToolTipText
        '
        Me.mnuEditToolTipText.Name = "mnuEditToolTipText"
        Me.mnuEditToolTipText.Size = New System.Drawing.Size(173, 22)
        Me.mnuEditToolTipText.Text = "Edit ToolTip Text"
        '
        'mnuEditPropertyMoveUp
        '
        Me.mnuEditPropertyMoveUp.Enabled = False
        Me.mnuEditPropertyMoveUp.Name = "mnuEditPropertyMoveUp"
        Me.mnuEditPropertyMoveUp.Size = New System.Drawing.Size(173, 22)
        Me.mnuEditPropertyMoveUp.Text = "Move Up"
        '
        'mnuEditPropertyMoveDown
        '
        Me.mnuEditPropertyMoveDown.Enabled = False
        Me.mnuEditPropertyMoveDown.Name = "mnuEditPropertyMoveDown"
        Me.mnuEditPropertyMoveDown.Size = New System.Drawing.Size(173, 22)
        Me.mnuEditPropertyMoveDown.Text = "Move Down"
        '
        'mnuEditRemoveBackgroundImage
        '
        Me.mnuEditRemoveBackgroundImage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuEditRemoveBackgroundImageToolStripMenuItem, Me.mnuEditBackgroundLayoutStyle})
        Me.mnuEditRemoveBackgroundImage.Name = "mnuEditRemoveBackgroundImage"
        Me.mnuEditRemoveBackgroundImage.Size = New System.Drawing.Size(239, 22)
        Me.mnuEditRemoveBackgroundImage.Text = "Background Image"
        Me.mnuEditRemoveBackgroundImage.ToolTipText = "Removes the background image."
        '
        'MnuEditRemoveBackgroundImageToolStripMenuItem
        '
        Me.MnuEditRemoveBackgroundImageToolStripMenuItem.Name = "MnuEditRemoveBackgroundImageToolStripMenuItem"
        Me.MnuEditRemoveBackgroundImageToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.MnuEditRemoveBackgroundImageToolStripMenuItem.Text = "Remove the Background Image"
        '
        'mnuEditBackgroundLayoutStyle
        '
        Me.mnuEditBackgroundLayoutStyle.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        Me.mnuEditBackgroundLayoutStyle.Name = "mnuEditBackgroundLayoutStyle"
        Me.mnuEditBackgroundLayoutStyle.Size = New System.Drawing.Size(170, 23)
        Me.mnuEditBackgroundLayoutStyle.Text = "Background Layout Style"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsKeepOnTop, Me.ToolStripSeparator11, Me.mnuToolsConvert2FreeForm, Me.ToolStripSeparator10, Me.mnuToolsOptions})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(48, 20)
        Me.ToolStripMenuItem2.Text = "Tools"
        '
        'mnuToolsKeepOnTop
        '
        Me.mnuToolsKeepOnTop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuToolsKeepOnTop.Checked = True
        Me.mnuToolsKeepOnTop.CheckOnClick = True
        Me.mnuToolsKeepOnTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuToolsKeepOnTop.Name = "mnuToolsKeepOnTop"
        Me.mnuToolsKeepOnTop.Size = New System.Drawing.Size(186, 22)
        Me.mnuToolsKeepOnTop.Text = "Keep On Top"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(183, 6)
        '
        'mnuToolsConvert2FreeForm
        '
        Me.mnuToolsConvert2FreeForm.Name = "mnuToolsConvert2FreeForm"
        Me.mnuToolsConvert2FreeForm.Size = New System.Drawing.Size(186, 22)
        Me.mnuToolsConvert2FreeForm.Text = "Convert to Free-form"
        Me.mnuToolsConvert2FreeForm.ToolTipText = "Convert from a Horizontal layout to a Free-form layout."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(183, 6)
        '
        'mnuToolsOptions
        '
        Me.mnuToolsOptions.Name = "mnuToolsOptions"
        Me.mnuToolsOptions.Size = New System.Drawing.Size(186, 22)
        Me.mnuToolsOptions.Text = "Options"
        Me.mnuToolsOptions.ToolTipText = "Opens the options dialog settings window."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSamplesDiameters, Me.mnuSamplesInspection, Me.mnuSamplesModification, Me.mnuSamplesSchematic, Me.mnuSamplesTurk, Me.mnuSamplesDeutsch})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(63, 20)
        Me.ToolStripMenuItem3.Text = "Samples"
        '
        'mnuSamplesDiameters
        '
        Me.mnuSamplesDiameters.Name = "mnuSamplesDiameters"
        Me.mnuSamplesDiameters.Size = New System.Drawing.Size(142, 22)
        Me.mnuSamplesDiameters.Text = "Diameters "
        '
        'mnuSamplesInspection
        '
        Me.mnuSamplesInspection.Name = "mnuSamplesInspection"
        Me.mnuSamplesInspection.Size = New System.Drawing.Size(142, 22)
        Me.mnuSamplesInspection.Text = "Inspection"
        '
        'mnuSamplesModification
        '
        Me.mnuSamplesModification.Name = "mnuSamplesModification"
        Me.mnuSamplesModification.Size = New System.Drawing.Size(142, 22)
        Me.mnuSamplesModification.Text = "Modification"
        '
        'mnuSamplesSchematic
        '
        Me.mnuSamplesSchematic.Name = "mnuSamplesSchematic"
        Me.mnuSamplesSchematic.Size = New System.Drawing.Size(142, 22)
        Me.mnuSamplesSchematic.Text = "Schematic"
        '
        'mnuSamplesTurk
        '
        Me.mnuSamplesTurk.Enabled = False
        Me.mnuSamplesTurk.Name = "mnuSamplesTurk"
        Me.mnuSamplesTurk.Size = New System.Drawing.Size(142, 22)
        Me.mnuSamplesTurk.Text = "Türk"
        '
        'mnuSamplesDeutsch
        '
        Me.mnuSamplesDeutsch.Enabled = False
        Me.mnuSamplesDeutsch.Name = "mnuSamplesDeutsch"
        Me.mnuSamplesDeutsch.Size = New System.Drawing.Size(142, 22)
        Me.mnuSamplesDeutsch.Text = "Deutsch"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpOpenPDF, Me.ColaborateToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuHelpOpenPDF
        '
        Me.mnuHelpOpenPDF.Name = "mnuHelpOpenPDF"
        Me.mnuHelpOpenPDF.Size = New System.Drawing.Size(152, 22)
        Me.mnuHelpOpenPDF.Text = "Open PDF"
        '
        'ColaborateToolStripMenuItem
        '
        Me.ColaborateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadPageToolStripMenuItem, Me.mnuHelpCollaborateSubmit})
        Me.ColaborateToolStripMenuItem.Name = "ColaborateToolStripMenuItem"
        Me.ColaborateToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ColaborateToolStripMenuItem.Text = "Collaborate"
        '
        'DownloadPageToolStripMenuItem
        '
        Me.DownloadPageToolStripMenuItem.Enabled = False
        Me.DownloadPageToolStripMenuItem.Name = "DownloadPageToolStripMenuItem"
        Me.DownloadPageToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.DownloadPageToolStripMenuItem.Text = "Go to the YourGear Web Page"
        Me.DownloadPageToolStripMenuItem.ToolTipText = "www.vendor.example/products/yourgear.htm"
        '
        'mnuHelpCollaborateSubmit
        '
        Me.mnuHelpCollaborateSubmit.Name = "mnuHelpCollaborateSubmit"
        Me.mnuHelpCollaborateSubmit.Size = New System.Drawing.Size(231, 22)
        Me.mnuHelpCollaborateSubmit.Text = "Submit for Collaboration"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContextEnableDrag, Me.mnuContextLabelEditText, Me.mnuContextLabelVisible, Me.mnuContextCommonProperty, Me.ToolStripSeparator13, Me.mnuContextAddComponent, Me.mnuContextAddProperty, Me.ToolStripSeparator14, Me.mnuMove, Me.ToolStripSeparator12, Me.mnuContextRemoveComponent, Me.mnuContextRemoveProperty})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(185, 220)
        '
        'mnuContextEnableDrag
        '
        Me.mnuContextEnableDrag.CheckOnClick = True
        Me.mnuContextEnableDrag.Name = "mnuContextEnableDrag"
        Me.mnuContextEnableDrag.Size = New System.Drawing.Size(184, 22)
        Me.mnuContextEnableDrag.Text = "Enable Drag"
        '
        'mnuContextLabelEditText
        '
        Me.mnuContextLabelEditText.Name = "mnuContextLabelEditText"
        Me.mnuContextLabelEditText.Size = New System.Drawing.Size(184, 22)
        Me.mnuContextLabelEditText.Text = "Edit Label Text"
        '
        'mnuContextLabelVisible
        '
        Me.mnuContextLabelVisible.CheckOnClick = True
        Me.mnuContextLabelVisible.Name = "mnuContextLabelVisible"
        Me.mnuContextLabelVisible.Size = New System.Drawing.Size(184, 22)
        Me.mnuContextLabelVisible.Text = "Label Visible"
        '
        'mnuContextCommonProperty
        '
        Me.mnuContextCommonProperty.CheckOnClick = True
        Me.mnuContextCommonProperty.Name = "mnuContextCommonProperty"
        Me.mnuContextCommonProperty.Size = New System.Drawing.Size(184, 22)
        Me.mnuContextCommonProperty.Text = "Common Property"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(181, 6)
        '
        'mnuContextAddComponent
        '
        Me.mnuContextAddComponent.Name = "mnuContextAddComponent"
        Me.mnuContextAddComponent.Size = New System.Drawing.Size(184, 22)
        Me.mnuContextAddComponent.Text = "Add Component"
        '
        'mnuContextAddProperty
        '
        Me.mnuContextAddProperty.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContextAddForComponent, Me.mnuContextAddForAssembly})
        Me.mnuContextAddProperty.Name = "mnuContextAddProperty"
        Me.mnuContextAddProperty.Size = New System.Drawing.Size(184, 22)
        Me.mnuContextAddProperty.Text = "Add Property"
        '
        'mnuContextAddForComponent
        '
        Me.mnuContextAddForComponent.Name = "mnuContextAddForComponent"
        Me.mnuContextAddForComponent.Size = New System.Drawing.Size(191, 22)
        Me.mnuContextAddForComponent.Text = "For Component"
        '
        'mnuContextAddForAssembly
        '
        Me.mnuContextAddForAssembly.Name = "mnuContextAddForAssembly"
        Me.mnuContextAddForAssembly.Size = New System.Drawing.Size(191, 22)
        Me.mnuContextAddForAssembly.Text = "For Assembly Position"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(181, 6)
        '
        'mnuMove
        '
        Me.mnuMove.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMovePropertyUp, Me.mnuMovePropertyDown})
        Me.mnuMove.Name = "mnuMove"
        Me.mnuMove.Size = New System.Drawing.Size(184, 22)
        Me.mnuMove.Text = "Move Property"
        '
        'mnuMovePropertyUp
        '
        Me.mnuMovePropertyUp.Name = "mnuMovePropertyUp"
        Me.mnuMovePropertyUp.Size = New System.Drawing.Size(138, 22)
        Me.mnuMovePropertyUp.Text = "Move Up"
        '
        'mnuMovePropertyDown
        '
        Me.mnuMovePropertyDown.Name = "mnuMovePropertyDown"
        Me.mnuMovePropertyDown.Size = New System.Drawing.Size(138, 22)
        Me.mnuMovePropertyDown.Text = "Move Down"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(181, 6)
        '
        'mnuContextRemoveComponent
        '
        Me.mnuContextRemoveComponent.Name = "mnuContextRemoveComponent"
        Me.mnuContextRemoveComponent.Size = New System.Drawing.Size(184, 22)
        Me.mnuContextRemoveComponent.Text = "Remove Component"
        '
        'mnuContextRemoveProperty
        '
        Me.mnuContextRemoveProperty.Name = "mnuContextRemoveProperty"
        Me.mnuContextRemoveProperty.Size = New System.Drawing.Size(184, 22)
        Me.mnuContextRemoveProperty.Text = "Remove Property"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(112, 82)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(101, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'frmYourGear
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(695, 440)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmYourGear"
        Me.Text = "YourGear"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
