''' <summary>
''' A modal-style options window that edits the layout settings held in myYGI and applies each
''' change at once to frmYourGear. Load copies the current settings into the controls. Each
''' control's handler then writes its new value back to myYGI, calls frmYourGear.UpdateAll to
''' redraw, and sets frmYourGear.IsDirty. The blnLoading flag keeps those handlers idle while Load
''' is filling the controls.
''' </summary>
Public Class frmYGiOptions

    ''' <summary>
    ''' Starts True so that the change events raised while Load assigns control values do not write
    ''' back to myYGI or mark the gear form dirty.
    ''' </summary>
    Dim blnLoading As Boolean = True

    Private Sub btnFontTextbox_Click(sender As Object, e As EventArgs) Handles btnFontTextbox.Click

        ' Seeding the dialog with the current font makes it open on the font now in use.
        FontDialog1.Font = myYGI.myFontTextbox

        FontDialog1.ShowDialog()

        myYGI.myFontTextbox = FontDialog1.Font
        frmYourGear.UpdateAll()
        frmYourGear.IsDirty = True

    End Sub

    Private Sub frmYourGearOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Horizontal maps to list index 0 and any other style maps to index 1. The
        ' Convert-to-FreeForm menu item is enabled only for Horizontal, and the same mapping is
        ' repeated in cboLayoutStyle_SelectedIndexChanged.
        If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
            cboLayoutStyle.SelectedIndex = 0
            frmYourGear.mnuToolsConvert2FreeForm.Enabled = True
        Else
            cboLayoutStyle.SelectedIndex = 1
            frmYourGear.mnuToolsConvert2FreeForm.Enabled = False
        End If

        nudTextBoxWidth.Value = myYGI.TextBoxWidth

        nudTextBoxMargin.Value = myYGI.TextboxMargin

        nudLabelWidth.Value = myYGI.LabelWidth

        nudLabelMargin.Value = myYGI.LabelMargin

        chkIncludeAssembly.Checked = myYGI.blnIncludeAssemblyPositions

        ' Cleared only after every control has been set, so that later user edits reach the
        ' handlers.
        blnLoading = False
    End Sub

    Private Sub btnFontLabel_Click(sender As Object, e As EventArgs) Handles btnFontLabel.Click

        FontDialog1.Font = myYGI.myFontLabel

        FontDialog1.ShowDialog()

        myYGI.myFontLabel = FontDialog1.Font
        frmYourGear.UpdateAll()
        frmYourGear.IsDirty = True

    End Sub

    Private Sub cboLayoutStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLayoutStyle.SelectedIndexChanged
        If blnLoading Then Exit Sub
        If cboLayoutStyle.SelectedIndex = 0 Then
            myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal
            frmYourGear.mnuToolsConvert2FreeForm.Enabled = True
        Else
            myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.FreeForm
            frmYourGear.mnuToolsConvert2FreeForm.Enabled = False
        End If
        frmYourGear.UpdateAll()
        frmYourGear.IsDirty = True
    End Sub

    Private Sub nudTextBoxWidth_ValueChanged(sender As Object, e As EventArgs) Handles nudTextBoxWidth.ValueChanged

        If blnLoading = False Then
            ' sender.value is resolved by late binding on the NumericUpDown that raised the event,
            ' and its Decimal is converted to the property's type.
            myYGI.TextBoxWidth = sender.value
            frmYourGear.UpdateAll()
            frmYourGear.IsDirty = True
        End If

    End Sub

    Private Sub nupTextBoxMargin_ValueChanged(sender As Object, e As EventArgs) Handles nudTextBoxMargin.ValueChanged

        If blnLoading = False Then

            myYGI.TextboxMargin = sender.VALUE
            frmYourGear.UpdateAll()
            frmYourGear.IsDirty = True

        End If

    End Sub

    Private Sub nupLabelWidth_ValueChanged(sender As Object, e As EventArgs) Handles nudLabelWidth.ValueChanged

        If blnLoading = False Then
            myYGI.LabelWidth = sender.value
            frmYourGear.UpdateAll()
            frmYourGear.IsDirty = True
        End If

    End Sub

    Private Sub nudLabelMargin_ValueChanged(sender As Object, e As EventArgs) Handles nudLabelMargin.ValueChanged

        If blnLoading = False Then
            myYGI.LabelMargin = sender.VALUE
            frmYourGear.UpdateAll()
            frmYourGear.IsDirty = True
        End If

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Only closes the window, because every setting was already applied when its control
        ' changed.
        Me.Close()
    End Sub

    Private Sub chkIncludeAssembly_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeAssembly.CheckedChanged

        If blnLoading Then Exit Sub
        ' Marks the gear form dirty without calling UpdateAll, so no redraw happens here.
        myYGI.blnIncludeAssemblyPositions = chkIncludeAssembly.Checked

        frmYourGear.IsDirty = True

    End Sub

    Private Sub btnLabelColor_Click(sender As Object, e As EventArgs) Handles btnLabelColor.Click

        ColorDialog1.Color = myYGI.LabelColor

        ColorDialog1.ShowDialog()

        myYGI.LabelColor = ColorDialog1.Color

        frmYourGear.UpdateAll()

        frmYourGear.IsDirty = True


    End Sub
End Class
