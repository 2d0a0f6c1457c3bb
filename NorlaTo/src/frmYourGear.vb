' Declares part of a Windows Forms form: the menu items, separators, tooltip and combo box it
' uses, plus the state fields its members share while the form runs. The control fields are
' declared WithEvents, so handlers declared with a Handles clause follow whatever instance a field
' holds. The remaining fields carry state from one event to the next, such as the drag flags and
' offsets.
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Management
Imports System.Runtime.Serialization.Formatters.Soap

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new item to one moves every Handles-bound
    ''' handler from the old item to the new one. Setting a field to Nothing leaves those handlers
    ''' attached to no item, so no menu clicks reach them.
    ''' </summary>
    Friend WithEvents mnuContextRemoveComponent As ToolStripMenuItem
    Friend WithEvents mnuContextRemoveProperty As ToolStripMenuItem
    Friend WithEvents mnuContextAddForComponent As ToolStripMenuItem
    Friend WithEvents mnuContextAddForAssembly As ToolStripMenuItem
    Friend WithEvents mnuEditShowBoxNames As ToolStripMenuItem
    Friend WithEvents mnuEditReload As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolTipYGI As ToolTip
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents mnuFileCapture As ToolStripMenuItem
    Friend WithEvents mnuToolsConvert2FreeForm As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents mnuEditRefresh As ToolStripMenuItem
    Friend WithEvents mnuEditToolTipText As ToolStripMenuItem
    Friend WithEvents MnuEditRemoveBackgroundImageToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' This is a ToolStripComboBox hosted inside the menu rather than a plain menu item, so it is
    ''' read through its selected item or text instead of a Click.
    ''' </summary>
    Friend WithEvents mnuEditBackgroundLayoutStyle As ToolStripComboBox
    Friend WithEvents mnuSamplesInspection As ToolStripMenuItem
    Friend WithEvents mnuSamplesModification As ToolStripMenuItem
    Friend WithEvents mnuSamplesTurk As ToolStripMenuItem
    Friend WithEvents mnuSamplesDeutsch As ToolStripMenuItem
    Friend WithEvents mnuToolsKeepOnTop As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents mnuEditPropertyMoveUp As ToolStripMenuItem
    Friend WithEvents mnuEditPropertyMoveDown As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents mnuMove As ToolStripMenuItem
    Friend WithEvents mnuMovePropertyUp As ToolStripMenuItem
    Friend WithEvents mnuMovePropertyDown As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents mnuEditRemoveAllAP As ToolStripMenuItem
    Friend WithEvents mnuAddAssemblyPosition As ToolStripMenuItem
    Friend WithEvents mnuSamplesSchematic As ToolStripMenuItem
    Friend WithEvents ComboBox1 As ComboBox

#Region " VARIABLES"

    Private myActiveROW As PropertyCI_YGI
    Private intOx, intOy As Integer       ' Offsets for dragging
    Private pntMouseDown As Point
    Private pntBoxLastLocation As Point
    Private pntBoxWidthLocation As Point

    ''' <summary>
    ''' Set from a control's MouseDown to its MouseUp; only then does Control_MouseMove drag or
    ''' resize it.
    ''' </summary>
    Private blnDragOK As Boolean
    ''' <summary>
    ''' Public rather than Private, so code outside this class can read or reset the flag, not only
    ''' the form's own members.
    ''' </summary>
    Public m_blnIsDirty As Boolean
    Private blnEnableResize As Boolean

    Private m_Image As Bitmap
    Private m_blnOpeningAFile As Boolean

#End Region

End Class
