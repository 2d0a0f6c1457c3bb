' Places, sizes and relabels the form's text boxes, combo boxes and labels from the layout data in
' myYGI, and writes their current placement back into it. Controls are tied to that data only
' through their names. A name is either a one-letter prefix, a property name and a one-character
' index, or one of the fixed names CComponent and AAssemblyPosition followed by a component
' number. Each property keeps separate horizontal and free-form locations, and slot 0 of the
' free-form arrays holds the property's label. RecordAllControlLocations saves what
' UpdateBoxPositionsByRecordedPositions and UpdateLabelPositions later restore for the current
' layout style. The form also handles loading, the unsaved-changes prompt on close, and editing
' the active row's label text.
Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves every box to its stored place for the current layout style. A style other than
    ''' Horizontal or FreeForm leaves the controls untouched.
    ''' </summary>
    Public Sub UpdateBoxPositionsByRecordedPositions()
        Dim cControl As Object
        Dim cTextbox As TextBox
        Dim cCombobox As ComboBox
        Dim r As PropertyCI_YGI
        Dim i, p As Int16
        If Default1.myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
            For Each cControl In Me.Controls
                If TypeOf cControl Is TextBox Then
                    For Each r In Default1.myYGI.colProperties
                        ' The property name is the box name without its first and last characters,
                        ' and the last character picks the slot: cWeight1 gives Mid("cWeight1", 2,
                        ' 6) = "Weight" and slot "1".
                        If r.PropertyName = Mid(cControl.Name, 2, cControl.Name.length - 2) Then
                            cControl.Location = r.LocationHorz(Strings.Right(cControl.name, 1))
                        End If
                    Next r
                    ' Every text box gets the one shared width in horizontal layout, even when no
                    ' property matched its name.
                    cControl.width = Default1.myYGI.TextBoxWidth
                ElseIf TypeOf cControl Is ComboBox Then
                    ' Component and assembly lists are found by rebuilding each candidate name for
                    ' numbers 1 to NumberComponents. A list numbered above that count keeps its
                    ' current place.
                    p = Default1.myYGI.NumberComponents
                    For i = 1 To p Step 1
                        If cControl.Name = ("CComponent" & i.ToString) Then
                            cControl.Location = Default1.myYGI.LocationComponentHorz(i)
                        ElseIf cControl.Name = ("AAssemblyPosition" & i.ToString) Then
                            cControl.Location = Default1.myYGI.LocationAssemblyHorz(i)
                        End If
                    Next i
                    cControl.width = Default1.myYGI.TextBoxWidth
                End If
            Next cControl
        ElseIf Default1.myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.FreeForm Then
            For Each cControl In Me.Controls
                If TypeOf cControl Is TextBox Then
                    cTextbox = cControl
                    For Each r In Default1.myYGI.colProperties
                        If r.PropertyName = Mid(cTextbox.Name, 2, cTextbox.Name.Length - 2) Then
                            ' Free form restores each box's own location, width and font, so boxes
                            ' can differ in size there.
                            cTextbox.Location = r.LocationFree(Strings.Right(cTextbox.Name, +1))
                            cTextbox.Width = r.BoxWidth(Strings.Right(cTextbox.Name, +1))
                            cTextbox.Font = r.BoxFont
                        End If
                    Next r
                ElseIf TypeOf cControl Is ComboBox Then
                    cCombobox = cControl
                    ' Names starting with C or A are handled as component or assembly lists. Any
                    ' other combo box is looked up among the properties, the same way as a text
                    ' box.
                    If Strings.Left(cControl.Name, 1) = "C" Or Strings.Left(cControl.Name, 1) = "A" Then
                        p = Default1.myYGI.NumberComponents
                        For i = 1 To p Step 1
                            If cControl.Name = ("CComponent" & i.ToString) Then
                                cCombobox.Location = Default1.myYGI.LocationComponentfree(i)
                            ElseIf cControl.Name = ("AAssemblyPosition" & i.ToString) Then
                                cCombobox.Location = Default1.myYGI.LocationAssemblyFree(i)
                            End If
                        Next i
                        cCombobox.width = Default1.myYGI.TextBoxWidth

                    Else
                        For Each r In Default1.myYGI.colProperties
                            If r.PropertyName = Mid(cCombobox.name, 2, cCombobox.name.length - 2) Then
                                cCombobox.Location = r.LocationFree(Strings.Right(cCombobox.name, +1))
                                cCombobox.width = r.BoxWidth(Strings.Right(cCombobox.name, +1))
                                cCombobox.Font = r.BoxFont
                            End If
                        Next r
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Stores each box's place (and, in free form, its width) into myYGI for the current layout
    ''' style: the inverse of UpdateBoxPositionsByRecordedPositions.
    ''' </summary>
    Public Sub RecordAllControlLocations()
        Dim cControl As Object
        Dim r As PropertyCI_YGI
        Dim i As Int16
        ' Decided once, so every control writes into the same set of places and the other style's
        ' saved places stay as they were.
        Dim blnHorz As Boolean = (myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal)
        For Each cControl In Me.Controls
            If TypeOf cControl Is TextBox Or TypeOf cControl Is ComboBox Then
                For i = 1 To myYGI.NumberComponents
                    If cControl.Name = ("CComponent" & i.ToString) Then
                        If blnHorz Then myYGI.LocationComponentHorz(i) = cControl.Location Else myYGI.LocationComponentFree(i) = cControl.Location
                    ElseIf cControl.Name = ("AAssemblyPosition" & i.ToString) Then
                        If blnHorz Then myYGI.LocationAssemblyHorz(i) = cControl.Location Else myYGI.LocationAssemblyFree(i) = cControl.Location
                    End If
                Next i
                ' Names of two characters or fewer cannot hold a prefix, a property name and an
                ' index, so they are not matched against properties.
                If cControl.Name.length > 2 Then
                    For Each r In myYGI.colProperties
                        If r.PropertyName = Mid(cControl.Name, 2, cControl.Name.length - 2) Then
                            If blnHorz Then
                                ' Val turns the last character into the slot, so cWeight2 writes
                                ' slot 2. A non-digit last character gives 0, the slot used by
                                ' labels.
                                r.LocationHorz(Val(Strings.Right(cControl.Name, 1))) = cControl.Location
                            Else
                                r.LocationFree(Val(Strings.Right(cControl.Name, 1))) = cControl.Location
                                ' Width is recorded only in free form, which matches the restore
                                ' side, where horizontal layout uses the shared TextBoxWidth.
                                r.BoxWidth(Val(Strings.Right(cControl.Name, 1))) = cControl.Width
                            End If
                        End If
                    Next r
                End If
            ElseIf TypeOf cControl Is Label And Not blnHorz Then
                ' Labels are recorded only in free form. Their place and width go into slot 0 of
                ' the property named after the c or a prefix.
                For Each r In myYGI.colProperties
                    If cControl.Name = ("c" & r.PropertyName) Or cControl.Name = ("a" & r.PropertyName) Then
                        r.LocationFree(0) = cControl.Location
                        r.BoxWidth(0) = cControl.Width
                    End If
                Next r
            End If
        Next cControl
    End Sub

    ''' <summary>
    ''' With blnShowBoxNames set, every text box, combo box and label shows its own control name.
    ''' Otherwise LoadFirstTime is called, and then each label whose name after its first character
    ''' equals a property name shows that property's strLabelDisplayText.
    ''' </summary>
    Public Sub UpdateBoxText(ByVal blnShowBoxNames As Boolean)
        Dim cControl As Object
        If blnShowBoxNames Then
            For Each cControl In Me.Controls
                If TypeOf cControl Is TextBox Then
                    cControl.text = cControl.name
                ElseIf TypeOf cControl Is ComboBox Then
                    cControl.text = cControl.name
                ElseIf TypeOf cControl Is Label Then
                    cControl.text = cControl.name
                End If
            Next cControl
        Else
            LoadFirstTime()
            For Each cControl In Me.Controls
                If TypeOf cControl Is Label Then
                    For Each r As PropertyCI_YGI In Default1.myYGI.colProperties
                        If r.PropertyName = Strings.Right(cControl.Name, cControl.Name.Length - 1) Then
                            cControl.text = r.strLabelDisplayText
                        End If
                    Next r
                End If
            Next cControl
        End If
    End Sub
    ''' <summary>
    ''' Free form restores each label from slot 0 of its property. Other styles place each label
    ''' beside the first box of its property.
    ''' </summary>
    Public Sub UpdateLabelPositions()
        Dim cControl As Object
        Dim r As PropertyCI_YGI
        If Default1.myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.FreeForm Then
            For Each cControl In Me.Controls
                If TypeOf cControl Is Label Then
                    For Each r In Default1.myYGI.colProperties
                        Dim MyLabel As Label
                        MyLabel = cControl
                        If Strings.Right(MyLabel.Name, MyLabel.Name.Length) = ("c" & r.PropertyName) Or Strings.Right(MyLabel.Name, MyLabel.Name.Length) = ("a" & r.PropertyName) Then
                            ' A zero X or Y is treated as never placed. The label then goes to
                            ' (50, 100), and that point is also written back into the property.
                            If r.LocationFree(0).X = 0 Or r.LocationFree(0).Y = 0 Then
                                r.LocationFree(0) = New Point(50, 100)
                            End If
                            MyLabel.Location = r.LocationFree(0)
                            MyLabel.Width = r.BoxWidth(0)
                            MyLabel.Visible = r.LabelVisible
                        End If
                    Next
                End If
            Next cControl
        Else
            Dim i As Integer
            Dim cboControlSwitchedToDoubleComponent As Object
            Dim blnComponentControlFound As Boolean
            ' Each property's label is aligned to the text box or combo box named a or c plus the
            ' property name plus 1, whichever is found first.
            For Each r In Default1.myYGI.colProperties
                i = 1
                cboControlSwitchedToDoubleComponent = New Object
                For Each cControl In Me.Controls
                    If TypeOf cControl Is TextBox Or TypeOf cControl Is ComboBox Then
                        If cControl.name = ("a" & r.PropertyName & "1") Or cControl.name = ("c" & r.PropertyName & "1") Then
                            cboControlSwitchedToDoubleComponent = cControl
                            blnComponentControlFound = True
                            Exit For
                        End If
                    End If
                Next cControl
                If blnComponentControlFound = True Then

                    ' i is always 1 here, so this loop runs once per property.
                    For k = 1 To i Step 1
                        For Each cControl In Me.Controls
                            If TypeOf cControl Is Label Then
                                Dim MyLabel As Label = cControl
                                ' Width and font are set on every label on each pass, before the
                                ' name test, so all labels end up with LabelWidth and myFontLabel.
                                MyLabel.Width = Default1.myYGI.LabelWidth
                                MyLabel.Font = Default1.myYGI.myFontLabel
                                If MyLabel.Name = ("a" & r.PropertyName) Or MyLabel.Name = ("c" & r.PropertyName) Or MyLabel.Name = r.PropertyName Then
                                    Select Case Default1.myYGI.LayOutStyle
                                        Case YourGearInterface.enmLayoutStyle.Horizontal
                                            ' The label sits to the left of the box with a 10
                                            ' pixel gap, 3 pixels lower. For a box at Left 200,
                                            ' Top 40 with LabelWidth 120, the label goes to Left
                                            ' 70, Top 43.
                                            MyLabel.Left = cboControlSwitchedToDoubleComponent.Left - MyLabel.Width - 10
                                            MyLabel.Top = cboControlSwitchedToDoubleComponent.Top + 3
                                        Case YourGearInterface.enmLayoutStyle.FreeForm
                                            MyLabel.Top = cboControlSwitchedToDoubleComponent.Top - 15
                                            MyLabel.Left = cboControlSwitchedToDoubleComponent.Left
                                    End Select
                                    MyLabel.Visible = r.LabelVisible
                                End If
                            End If
                        Next cControl
                    Next k
                End If
            Next r
        End If
    End Sub

    ''' <summary>
    ''' Closing never disposes the form. After the prompt (Yes saves, No skips saving, Cancel keeps
    ''' the form open), the close is cancelled and the form is only hidden, so the same instance can
    ''' be shown again.
    ''' </summary>
    Private Sub frmYourGear_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If IsDirty Then
            Select Case MessageBox.Show("Changes have been made to the YourGear Interface, would you like to save those changes?", _
                                        "NorlaTo", _
                                        MessageBoxButtons.YesNoCancel)
                Case System.Windows.Forms.DialogResult.Yes
                    Save()
                Case System.Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmYourGear_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadFirstTime()
        ' With no default file set in the options, the form opens with whatever LoadFirstTime sets
        ' up.
        If Default1.objOptions.strDefaultYGI <> "" Then
            OpenYGI(Default1.objOptions.strDefaultYGI)
        End If
        If mnuToolsKeepOnTop.Checked Then
            TopMost = True
        Else : TopMost = False
        End If
        ' Cleared last, so the setup and the default file opened above do not count as unsaved
        ' changes.
        IsDirty = False
    End Sub

    ''' <summary>
    ''' Returns the first label whose name, without its first character, equals the active row's
    ''' property name. Returns Nothing when there is no active row or no such label.
    ''' </summary>
    Private Function GetActiveLabel() As Object
        If myActiveROW Is Nothing Then
            Return Nothing
        Else
            For Each cControl In Me.Controls
                If TypeOf cControl Is Label Then
                    Dim currLabel As Label = cControl
                    If Strings.Right(currLabel.Name, currLabel.Name.Length - 1) = myActiveROW.PropertyName Then
                        Return cControl
                    End If
                End If
            Next
            Return Nothing
        End If
    End Function
    Private Sub mnuEditLabelText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditLabelText.Click
        EditLabelText()
    End Sub
    ''' <summary>
    ''' Needs both an active row and its label. Without either, it returns before anything changes.
    ''' </summary>
    Private Sub EditLabelText()
        Dim newEditForm As New frmEditLabelYGI
        If myActiveROW Is Nothing Then
            Exit Sub
        End If
        Dim cControl As Label = GetActiveLabel()
        If cControl Is Nothing Then
            Exit Sub
        End If
        Dim bTempBackColor As System.Drawing.Color = cControl.BackColor
        'this will highlight the label that is being changed.
        cControl.BackColor = Color.Yellow
        ' An empty display text is seeded with the property name, so the dialog never opens blank.
        If myActiveROW.strLabelDisplayText = "" Then
            myActiveROW.strLabelDisplayText = myActiveROW.PropertyName
        End If
        newEditForm.txtLabel.text = myActiveROW.strLabelDisplayText
        newEditForm.TopMost = True
        'loads the edit box with the objects current text
        newEditForm.ShowDialog()
        ' The form is marked changed once the dialog closes, whether or not the text was altered.
        IsDirty = True
        ' An empty result from the dialog leaves both the stored text and the label as they were.
        If Not cControl Is Nothing And newEditForm.txtLabel.Text <> "" Then
            myActiveROW.strLabelDisplayText = newEditForm.txtLabel.Text
            cControl.Text = myActiveROW.strLabelDisplayText
        End If
        ' The color saved before highlighting is put back on every path that reaches the dialog.
        cControl.BackColor = bTempBackColor
        'the final task is to de-highlight the box, returning it back to it's original color.

    End Sub
    Private Sub mnuEditRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRemoveProperty.Click
        RemoveProperty()
    End Sub
End Class
