' Form class for sizing work, holding its controls and shared objects; the designer-generated
' attribute marks the class for the Windows Forms Designer. Its controls are declared WithEvents,
' so handlers in other parts of the partial class can bind to them with Handles clauses. Most
' inputs come in pairs whose names end in p and g, alongside matching pairs of SpurSizing,
' AssyPosition and Spur objects.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope makes each control reachable from any code in the same assembly, not only from
    ''' this form.
    ''' </summary>
    Friend WithEvents txtKpsip As System.Windows.Forms.TextBox
    Friend WithEvents txtKpsig As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtChp As System.Windows.Forms.TextBox
    Friend WithEvents txtChg As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtmNp As System.Windows.Forms.TextBox
    Friend WithEvents txtmNg As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtmFp As System.Windows.Forms.TextBox
    Friend WithEvents txtmFg As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The menu items are WithEvents fields, so each one's Click handler can be wired by a Handles
    ''' clause, not by code that adds handlers at run time.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCreateDataSheet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDataExcellFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDataTextFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDataCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtHelixAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    ''' <summary>
    ''' One ToolTip component can supply tip text for any number of controls on the form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCVp As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtCVg As System.Windows.Forms.TextBox
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssyPosition As System.Windows.Forms.TabPage
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txtCenterDistance2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumTeethg2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumTeethp2 As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents cboAssyPositions As System.Windows.Forms.ComboBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' A class-level Dim declares a Private field.
    ''' </summary>
    Dim m_Image As Bitmap
    ''' <summary>
    ''' These objects are Public, so code outside the form can read or replace the paired instances.
    ''' </summary>
    Public mySpurSizingp As SpurSizing
    Public mySpurSizingg As SpurSizing
    Public blnIsLoading As Boolean
    Public objAPSpurGear As AssyPosition
    Public objAPSpurPinion As AssyPosition
    Public objSpurGear As Spur
    Public objSpurPinion As Spur

End Class
