' Builds and removes the per-component columns of the gear form at run time, and handles the menu
' commands that act on those columns. Column n holds a component combo named CComponent plus n, an
' optional assembly-position combo named AAssemblyPosition plus n, and one text or combo box per
' property named c or a, then the property name, then n. Adding, removing, hiding and refreshing
' all find controls by reading these names back, so the naming scheme is what ties them together.
' myYGI.NumberComponents is the shared column count: AddComponent raises it before building, and
' RemoveComponent lowers it before disposing. myActiveROW supplies the property that the
' common-value and label menu items change, and most edits set IsDirty.
Option Strict Off
Option Explicit On
Partial Public Class frmYourGear
	Inherits System.Windows.Forms.Form
#Region "Module Variables"
#End Region
	
#Region "Sub Routines"
	''' <summary>
	''' Appends one new column to the right of the last one, with a component combo, an optional
	''' assembly-position combo and a box for every property in myYGI.colProperties, and then
	''' refreshes the form.
	''' </summary>
	Sub AddComponent()
		
		Dim myComponentCBO, myAssemblyPositionCBO, myTextBoxA As System.Windows.Forms.ComboBox
		Dim myTextBox As System.Windows.Forms.TextBox
		Dim myLabelProperty As System.Windows.Forms.Label
		Dim myComponent As Object
		Dim myPoint As System.Drawing.Point
		Dim myProperty As PropertyCI_YGI
		Dim myAssyPosition As AssyPosition
		Dim lngRWID As Integer
		
		IsDirty = True
		
		' The count is raised first, and its new value becomes this column's index, so the first
		' column added is 1.
		myYGI.NumberComponents = myYGI.NumberComponents + 1
		
		lngRWID = myYGI.NumberComponents
		
		' Guards against a count that was zero or negative before the increment.
		If lngRWID < 1 Then
			Exit Sub
		End If
		' Each new control sits one column to the right of the matching control in column n-1 at
		' the same Y. For example, a previous X of 100 with TextBoxWidth 80 and TextboxMargin 5
		' gives 185.
		myPoint = GetLastComboLocationComponent(myType.Component, lngRWID - 1)
		myComponentCBO = New System.Windows.Forms.ComboBox
		myComponentCBO.Location = New System.Drawing.Point(myPoint.X + (myYGI.TextBoxWidth + myYGI.TextboxMargin), myPoint.Y)
		Me.Controls.Add(myComponentCBO)
		myComponentCBO.Visible = True
		myComponentCBO.BringToFront()
		myComponentCBO.Width = myYGI.TextBoxWidth
		
		' RemoveComponent, SetCommonProperty and LoadFirstTime find this combo later by the
		' "CComponent" prefix and the trailing index.
		myComponentCBO.Name = "CComponent" & lngRWID.ToString()
		myComponentCBO.Text = "Part " & lngRWID.ToString()
		myComponentCBO.ContextMenuStrip = Me.ContextMenuStrip1
		AddCBOHandles(myComponentCBO)
		
		' The list offers the name of every gear in colGears, read late-bound through strName.
		For Each myComponent In colGears
			myComponentCBO.Items.Add(myComponent.strName)
		Next 
		
		' Assembly-position combos exist only when the form is set to include them, so code that
		' looks for "AAssemblyPosition" names may find none.
		If (myYGI.blnIncludeAssemblyPositions) Then
			myPoint = GetLastComboLocationComponent(myType.Assembly, lngRWID - 1)
			myAssemblyPositionCBO = New System.Windows.Forms.ComboBox
			myAssemblyPositionCBO.Location = New System.Drawing.Point(myPoint.X + (myYGI.TextBoxWidth + myYGI.TextboxMargin), myPoint.Y)
			Me.Controls.Add(myAssemblyPositionCBO)
			myAssemblyPositionCBO.Visible = True
			myAssemblyPositionCBO.BringToFront()
			myAssemblyPositionCBO.Width = myYGI.TextBoxWidth
			myAssemblyPositionCBO.Name = "AAssemblyPosition" & lngRWID.ToString()
			myAssemblyPositionCBO.Text = "AP " & lngRWID.ToString()
			myAssemblyPositionCBO.ContextMenuStrip = Me.ContextMenuStrip1
			AddCBOHandles(myAssemblyPositionCBO)
			
			
			' The combo lists every position held by objAssemblyDraleLor.colAssyPositions.
			For Each myAssyPosition In objAssemblyDraleLor.colAssyPositions
				myAssemblyPositionCBO.Items.Add(myAssyPosition.strName)
			Next 
			
		End If
		
		' One box is made per property for this column, and the property's BoxType decides whether
		' it is a TextBox or a ComboBox.
		For Each myProperty In myYGI.colProperties
			If lngRWID > 0 Then
				
				
				If myProperty.BoxType = PropertyCI_YGI.eBoxType.TextBox Then
					
					myTextBox = New System.Windows.Forms.TextBox
					Me.Controls.Add(myTextBox)
					myTextBox.Width = myYGI.TextBoxWidth
					
					' Component properties get a lowercase "c" name prefix and assembly properties
					' get "a". SetCommonProperty and RemoveComponent depend on these first
					' letters.
					If myProperty.myPropType = myType.Component Then
						myPoint = GetLastPropertyBoxLocation(myType.Component, myProperty.PropertyName, lngRWID - 1)
						myTextBox.Name = "c" & myProperty.PropertyName & lngRWID.ToString()
						myTextBox.Location = New System.Drawing.Point(myPoint.X + (myYGI.TextBoxWidth + myYGI.TextboxMargin), myPoint.Y)
						myTextBox.Text = myTextBox.Name
						myTextBox.ContextMenuStrip = Me.ContextMenuStrip1
					Else
						myPoint = GetLastPropertyBoxLocation(myType.Assembly, myProperty.PropertyName, lngRWID - 1)
						myTextBox.Name = "a" & myProperty.PropertyName & lngRWID.ToString()
						myTextBox.Location = New System.Drawing.Point(myPoint.X + (myYGI.TextBoxWidth + myYGI.TextboxMargin), myPoint.Y)
						myTextBox.Text = myTextBox.Name
						myTextBox.ContextMenuStrip = Me.ContextMenuStrip1
					End If
					' A property with a common value is shown only in column 1. For example, in
					' column 3 a common property's box is created but hidden, and
					' SetCommonProperty can show it again later.
					If lngRWID > 1 And myProperty.CommonValue Then
						myTextBox.Visible = False
					Else
						myTextBox.Visible = True
					End If
					myTextBox.BringToFront()
					AddTBHandles(myTextBox)
					' strToolTipText is stored on the shared property object, so after the loop it
					' holds the newest column's text.
					myProperty.strToolTipText = myProperty.PropertyName & "-" & lngRWID.ToString
					ToolTipYGI.SetToolTip(myTextBox, myProperty.strToolTipText)
					
					
					
				ElseIf myProperty.BoxType = PropertyCI_YGI.eBoxType.ComboBox Then
					myTextBoxA = New System.Windows.Forms.ComboBox
					Me.Controls.Add(myTextBoxA)
					With myTextBoxA
						.Width = myYGI.TextBoxWidth
						If myProperty.myPropType = myType.Component Then
							myPoint = GetLastPropertyBoxLocation(myType.Component, myProperty.PropertyName, lngRWID - 1)
							.Name = "c" & myProperty.PropertyName & lngRWID.ToString()
							.Location = New System.Drawing.Point(myPoint.X + (myYGI.TextBoxWidth + myYGI.TextboxMargin), myPoint.Y)
							.Text = .Name
							.ContextMenuStrip = Me.ContextMenuStrip1
						Else
							myPoint = GetLastPropertyBoxLocation(myType.Assembly, myProperty.PropertyName, lngRWID - 1)
							.Name = "a" & myProperty.PropertyName & lngRWID.ToString()
							.Location = New System.Drawing.Point(myPoint.X + (myYGI.TextBoxWidth + myYGI.TextboxMargin), myPoint.Y)
							.Text = .Name
							.ContextMenuStrip = Me.ContextMenuStrip1
						End If
						
						Dim i As Short
						
						
						' Reads at most 41 preset items, indexes 0 to 40, and stops at the first
						' empty entry.
						For i = 0 To 40
							If myProperty.CBOItem(i) = "" Then
								Exit For
							End If
							myTextBoxA.Items.Add(myProperty.CBOItem(i))
						Next 
						If lngRWID > 1 And myProperty.CommonValue Then
							myTextBoxA.Visible = False
						Else
							myTextBoxA.Visible = True
						End If
						.BringToFront()
					End With 
					AddCBOHandles(myTextBoxA)
					myProperty.strToolTipText = myProperty.PropertyName & "-" & lngRWID.ToString
					ToolTipYGI.SetToolTip(myTextBoxA, myProperty.strToolTipText)
				End If
				' Property name labels are made only with the first column, so later columns reuse
				' them. The label name is "a" plus the property name with no index.
				If lngRWID = 1 Then
					myLabelProperty = New System.Windows.Forms.Label
					Me.Controls.Add(myLabelProperty)
					myLabelProperty.Text = myProperty.PropertyName
					myLabelProperty.Width = myYGI.LabelWidth
					myLabelProperty.Visible = True
					myLabelProperty.AutoSize = False
					myLabelProperty.Height = 13
					myLabelProperty.Name = "a" & myProperty.PropertyName
					myLabelProperty.Show()
					myLabelProperty.BringToFront()
				End If
			End If
		Next 
		
		' These run after every control of the new column exists, so they see the complete layout.
		RecordAllControlLocations()
		UpdateAll()
	End Sub
	''' <summary>
	''' Acts only when the active property is not already common, so choosing the item twice does
	''' not repeat the hiding pass.
	''' </summary>
	Private Sub mnuEditCommonPropertyTrue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCommonPropertyTrue.Click
		
		If myActiveROW Is Nothing Then Exit Sub
		
		If myActiveROW.CommonValue = False Then
			myActiveROW.CommonValue = True
			SetCommonProperty(True)
		End If
		IsDirty = True
	End Sub
	
	''' <summary>
	''' Hides the active property's boxes in columns 2 and up when bnlCommon is True, and shows them
	''' when it is False. Column 1 is never touched.
	''' </summary>
	Private Sub SetCommonProperty(ByVal bnlCommon As Boolean)
		Dim strExist As String
		Dim x As Object
		Dim lngIndex As Short
		Dim myProperty As PropertyCI_YGI
		
		
		myProperty = myActiveROW
		' Every control on the form is scanned and matched by name, because the property boxes are
		' created at run time and held in no separate list.
		For Each x In Controls
			'UPGRADE_WARNING: Couldn't resolve default property of object x.name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			strExist = Microsoft.VisualBasic.Left(x.name, 1)
			If strExist = "c" Or strExist = "a" Then
				' The column index is taken from the last character of the name only.
				lngIndex = Val(Microsoft.VisualBasic.Right(x.name, 1))
				' The property name is recovered by dropping the first and last characters. For
				' example, "cWeight3" gives index 3 and name "Weight", which is compared with the
				' active property.
				If lngIndex > 1 Then
					
					'UPGRADE_WARNING: Couldn't resolve default property of object x.name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					If Mid(x.name, 2, x.name.length - 2) = myProperty.PropertyName Then
						'UPGRADE_WARNING: Couldn't resolve default property of object x.visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						x.visible = Not bnlCommon
						
					End If
				End If
			End If
		Next x
		
		
	End Sub
	
	
	''' <summary>
	''' Unlike the True item, this always reapplies the visibility pass.
	''' </summary>
	Private Sub mnuEditCommonPropertyFalse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCommonPropertyFalse.Click
		If myActiveROW Is Nothing Then Exit Sub
		
		myActiveROW.CommonValue = False
		SetCommonProperty(False)
		IsDirty = True
	End Sub
	
	Private Sub mnuEditRemoveComponent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRemoveComponent.Click
		RemoveComponent()
	End Sub
	
	''' <summary>
	''' Highlights the last column's controls in yellow, asks for confirmation, and then either
	''' disposes the highlighted controls or restores their colours.
	''' </summary>
	Private Sub RemoveComponent()
		Dim X As Object
		Dim ans As System.Windows.Forms.DialogResult
		Dim myColor As System.Drawing.Color
		Dim colOriginal As New System.Collections.Generic.Dictionary(Of Object, System.Drawing.Color)
		Dim n, lngNumberComponents As Integer
		
		' At least one column must always remain.
		If myYGI.NumberComponents < 2 Then
			Exit Sub
		End If
		
		'Store the current colors
		
		lngNumberComponents = myYGI.NumberComponents
		' The marking pass uses the same name scheme as AddComponent: the last character must
		' equal the column count.
		For Each X In Controls
			lngNumberComponents = myYGI.NumberComponents
			If TypeOf X Is System.Windows.Forms.ComboBox Or TypeOf X Is System.Windows.Forms.TextBox Then
				' UCase makes the test match both "CComponent" and the lowercase "c" property
				' boxes. The same holds for "A" and "a" in the next check.
				If Val(Microsoft.VisualBasic.Right(X.name, 1)) = lngNumberComponents And UCase(Microsoft.VisualBasic.Left(X.name, 1)) = "C" Then
					' The colour of each marked control is kept, so a No or Cancel answer puts
					' it back.
					myColor = X.backcolor
					colOriginal(X) = X.backcolor
					X.BackColor = System.Drawing.Color.Yellow
				End If
			End If
			lngNumberComponents = myYGI.NumberComponents
			If TypeOf X Is System.Windows.Forms.ComboBox Or TypeOf X Is System.Windows.Forms.TextBox Then
				If Val(Microsoft.VisualBasic.Right(X.name, 1)) = lngNumberComponents And UCase(Microsoft.VisualBasic.Left(X.name, 1)) = "A" Then
					colOriginal(X) = X.backcolor
					X.BackColor = System.Drawing.Color.Yellow
				End If
			End If
			If TypeOf X Is System.Windows.Forms.Label Then
				If lngNumberComponents = 1 Then
					If Microsoft.VisualBasic.Left(X.name, 1) = "a" Then
						colOriginal(X) = X.backcolor
						X.BackColor = System.Drawing.Color.Yellow
					End If
				End If
			End If
		Next X
		
		
		
		ans = System.Windows.Forms.MessageBox.Show("Remove the last component from the form?", "strDraleLor", System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Asterisk)
		If ans = System.Windows.Forms.DialogResult.Yes Then
			' The count is lowered before disposal, so NumberComponents already describes the
			' remaining columns.
			IsDirty = True
			
			'Kill the yellow boxes
			
			myYGI.NumberComponents = myYGI.NumberComponents - 1
			
			' Disposing a control removes it from Controls while it is being enumerated, so the
			' sweep is repeated up to ten times to catch yellow controls that a pass stepped over.
			For n = 1 To 10
				For Each X In Controls
					If X.backcolor = System.Drawing.Color.Yellow Then
						X.Dispose()
					End If
				Next X
			Next 
		Else
			'Restore the color
			
			For Each X In Controls
				' Only controls recorded in colOriginal are recoloured, and each one gets back the
				' exact colour it had before it was marked.
				If TypeOf X Is System.Windows.Forms.ComboBox Or TypeOf X Is System.Windows.Forms.TextBox Then
					If colOriginal.ContainsKey(X) Then X.BackColor = colOriginal(X)
				End If
				If TypeOf X Is System.Windows.Forms.Label Then
					If colOriginal.ContainsKey(X) Then X.BackColor = colOriginal(X)
				End If
			Next X
			
			
		End If
	End Sub
	
	
	
	
	Private Sub frmYourGear_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
		Me.Focus()
	End Sub
	
	''' <summary>
	''' A size that differs from the stored form size counts as an unsaved change, except while a
	''' file is being opened.
	''' </summary>
	Private Sub frmYourGear_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
		If Me.Width = myYGI.FormWidth And Me.Height = myYGI.FormHeight Then
		Else
			If Not m_blnOpeningAFile Then
				IsDirty = True
			End If
		End If
	End Sub
	''' <summary>
	''' Copies the menu's check state to the active property's LabelVisible and then repositions the
	''' labels. With no active property it does nothing.
	''' </summary>
	Private Sub mnuEditLabelVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditLabelVisible.Click
		If myActiveROW Is Nothing Then
		Else
			If mnuEditLabelVisible.Checked Then
				myActiveROW.LabelVisible = True
			Else
				myActiveROW.LabelVisible = False
			End If
			UpdateLabelPositions()
			IsDirty = True
		End If
	End Sub
	
	''' <summary>
	''' With no active property, the item is unchecked so it shows no state.
	''' </summary>
	Private Sub mnuContextLabelVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextLabelVisible.Click
		If myActiveROW Is Nothing Then
			mnuContextLabelVisible.Checked = False
		Else
			If mnuContextLabelVisible.Checked Then
				myActiveROW.LabelVisible = True
			Else
				myActiveROW.LabelVisible = False
			End If
			UpdateLabelPositions()
			IsDirty = True
		End If
	End Sub
	''' <summary>
	''' The menu's check state becomes the property's CommonValue and also drives the hide or show
	''' pass, so the two stay equal.
	''' </summary>
	Private Sub mnuContextCommonProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextCommonProperty.Click
		If myActiveROW Is Nothing Then
			mnuContextCommonProperty.Checked = False
		Else
			myActiveROW.CommonValue = mnuContextCommonProperty.Checked
			SetCommonProperty(mnuContextCommonProperty.Checked)
			IsDirty = True
		End If
	End Sub
	
	''' <summary>
	''' This handler and the next keep the context-menu and Edit-menu drag items checked alike.
	''' </summary>
	Private Sub mnuContextEnableDrag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextEnableDrag.Click
		If mnuContextEnableDrag.Checked Then
			mnuEditEnableDrag.Checked = True
		Else
			mnuEditEnableDrag.Checked = False
		End If
	End Sub
	Private Sub mnuEditEnableDrag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditEnableDrag.Click
		If mnuEditEnableDrag.Checked Then
			mnuContextEnableDrag.Checked = True
		Else
			mnuContextEnableDrag.Checked = False
		End If
	End Sub
	
	Private Sub mnuContextLabelEditText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextLabelEditText.Click
		EditLabelText()
	End Sub
	
	
	Private Sub mnuContextAddComponent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextAddComponent.Click
		AddComponent()
	End Sub
	
	Private Sub mnuContextRemoveComponent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextRemoveComponent.Click
		RemoveComponent()
	End Sub
	
	Private Sub mnuContextRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextRemoveProperty.Click
		RemoveProperty()
	End Sub
	
	Private Sub mnuContextAddForComponent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextAddForComponent.Click
		AddPropertyComponent()
	End Sub
	Private Sub mnuContextAddForAssembly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextAddForAssembly.Click
		AddPropertyAssemblyPosition()
		
	End Sub
	''' <summary>
	''' The sender's Checked value is read late-bound and decides whether the boxes show their
	''' names.
	''' </summary>
	Private Sub mnuEditShowBoxNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditShowBoxNames.Click
		UpdateBoxText(sender.checked)
	End Sub
	Private Sub picRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		subRefresh()
		
	End Sub
	''' <summary>
	''' Empties every text box and then asks SetComponent to refill each column, counting from 0
	''' through NumberComponents inclusive.
	''' </summary>
	Public Sub subRefresh()
		Dim x As Object
		For Each x In Controls
			If TypeOf x Is System.Windows.Forms.TextBox Then
				'UPGRADE_WARNING: Couldn't resolve default property of object x.text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				x.text = ""
			End If
		Next x
		
		Dim i As Short
		For i = 0 To myYGI.NumberComponents
			SetComponent(i)
		Next 
		
		SetEnables()
	End Sub
	''' <summary>
	''' Rebuilds the component and assembly-position lists, clears the text boxes, and then selects
	''' the nth gear and the nth position in column n.
	''' </summary>
	Public Sub LoadFirstTime()
		Dim y, x As Object
		Dim a As Short
		Dim myCBO As System.Windows.Forms.ComboBox
		
		
		' Clearing Items resets the selection to -1, so these combos show the "Select" prompt
		' until one is picked.
		For Each x In Controls
			If TypeOf x Is System.Windows.Forms.ComboBox Then
				If Microsoft.VisualBasic.Left(x.Name, 4) = "CCom" Or Microsoft.VisualBasic.Left(x.Name, 4) = "AAss" Then
					'UPGRADE_WARNING: Couldn't resolve default property of object x.Items.Clear. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					x.Items.Clear()
					'UPGRADE_WARNING: Couldn't resolve default property of object x.selectedindex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					If x.selectedindex < 0 Then
						'UPGRADE_WARNING: Couldn't resolve default property of object x.text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						x.text = "Select"
					End If
				End If
			End If
		Next x
		
		For Each x In Controls
			If TypeOf x Is System.Windows.Forms.TextBox Then
				'UPGRADE_WARNING: Couldn't resolve default property of object x.text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				x.text = ""
			End If
		Next x
		
		' The lists are filled again from colGears and colAssyPositions, so they match the current
		' data.
		For Each x In Controls
			If TypeOf x Is System.Windows.Forms.ComboBox Then
				If Microsoft.VisualBasic.Left(x.Name, 4) = "CCom" Then
					For Each y In colGears
						'UPGRADE_WARNING: Couldn't resolve default property of object x.Items(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						x.Items.Add(y.strName)
					Next y
					
				ElseIf Microsoft.VisualBasic.Left(x.Name, 4) = "AAss" Then 
					For Each myAssyPosition As AssyPosition In objAssemblyDraleLor.colAssyPositions
						'UPGRADE_WARNING: Couldn't resolve default property of object x.Items(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						x.Items.Add(myAssyPosition.strName)
					Next myAssyPosition
				End If
			End If
		Next x
		
		
		' The gears are matched to columns in order. For example, the third gear in colGears is
		' selected in "CComponent3", and SetComponent(3) then fills that column.
		a = 0
		For Each y In colGears
			a = a + 1
			For Each x In Controls
				If TypeOf x Is System.Windows.Forms.ComboBox Then
					If x.Name = "CComponent" & a.ToString Then
						myCBO = x
						myCBO.SelectedItem = y.strname
						SetComponent(a)
					End If
				End If
			Next x
		Next y
		
		' Assembly positions are matched to columns the same way, by their order in
		' colAssyPositions.
		a = 0
		For Each myAssyPosition As AssyPosition In objAssemblyDraleLor.colAssyPositions
			a = a + 1
			For Each x In Controls
				If TypeOf x Is System.Windows.Forms.ComboBox Then
					If x.Name = "AAssemblyPosition" & a.ToString Then
						Dim x1 As System.Windows.Forms.ComboBox = x
						x1.SelectedItem = myAssyPosition.strName
					End If
				End If
			Next x
		Next myAssyPosition
		
		' Enabling is updated once, after all the selections are made.
		SetEnables()
	End Sub
	
	
#End Region
End Class
