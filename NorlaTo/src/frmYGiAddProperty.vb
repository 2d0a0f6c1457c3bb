' Dialog for choosing properties to add: on load, and whenever the component type changes, it
' fills CheckedListBox1 with property names taken by reflection from a temporary object of the
' chosen type. A name is listed only if it is readable, marked Browsable, allowed by
' IncludeProperty and not already in myYGI.colProperties according to InList. The label position,
' single-label and common-value choices go into one PropertyCI_YGI instance, which myProperty
' exposes to the caller. blnForComponent must be set before the form loads, because the Load
' handler reads it once to decide which list to build. Canceled stays True unless btnADD or
' btnClose closes the form.
Option Explicit On

Public Class frmYGiAddProperty
    Private pt As Point
    ''' <summary>
    ''' Created with the form and never replaced, so every handler below writes into the same object
    ''' that myProperty later returns.
    ''' </summary>
    Private myPci As New PropertyCI_YGI
    ''' <summary>
    ''' Private auto-property that stores the value behind blnKeepOpen; btnADD and btnClose both set
    ''' it to False before closing.
    ''' </summary>
    Private Property m_blnKeepOpen As Boolean

    ''' <summary>
    ''' Starts True so that any close path that does not clear it, such as Button2 or the window's
    ''' own close box, reports the dialog as canceled.
    ''' </summary>
    Private m_blnCanceled As Boolean = True
    Public Property blnKeepOpen As Boolean
        Get
            Return m_blnKeepOpen
        End Get
        Set(ByVal value As Boolean)
            m_blnKeepOpen = value
        End Set
    End Property

    Public Property Canceled() As Boolean
        Get
            Return m_blnCanceled
        End Get
        Set(ByVal value As Boolean)
            m_blnCanceled = value
        End Set
    End Property

    ''' <summary>
    ''' Read in frmAddProperty_Load and in cboCompType_SelectedIndexChanged: False lists all
    ''' properties under index 99, and True lists only the properties of the type selected in
    ''' cboCompType.
    ''' </summary>
    Private m_blnForComponent As Boolean
    
    Public Property blnForComponent() As Boolean
        Get
            Return m_blnForComponent
        End Get
        Set(ByVal value As Boolean)
            m_blnForComponent = value
        End Set
    End Property

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Closes without touching Canceled, so it keeps its initial True.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the live myPci reference, so the caller sees whatever the change handlers last wrote
    ''' into it.
    ''' </summary>
    Public ReadOnly Property myProperty() As PropertyCI_YGI
        Get
            Return myPci
        End Get
    End Property

    Public ReadOnly Property blnIncludeLabal() As Boolean
        Get
            ' Read directly from the check box rather than stored in myPci, because
            ' CheckBox1_CheckedChanged copies nothing.
            Return Me.CheckBox1.Checked

        End Get

    End Property

    Public Property LabelPosition() As String
        Get
            Return cboLabelPosition.Text

        End Get
        Set(ByVal value As String)
            ' Only these three exact strings are accepted; for example, "Below" is ignored and the
            ' combo keeps its current text, while "Right" replaces it.
            If value = "Left" Or value = "Above" Or value = "Right" Then
                cboLabelPosition.Text = value

            End If
        End Set
    End Property

    Private Sub btnADD_Click(sender As System.Object, e As System.EventArgs) Handles btnADD.Click
        ' Marks the dialog as accepted before closing, so a caller that checks Canceled after the
        ' form closes sees False.
        Canceled = False
        blnKeepOpen = False
        Me.Close()
    End Sub

    Private Sub frmAddProperty_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Both branches enable the combo; only the non-component branch fills the list at load
        ' time, so a component dialog shows an empty list until a type is selected.
        If blnForComponent Then
            Me.cboCompType.Enabled = True
        Else
            Me.cboCompType.Enabled = True
            ' 99 is the all-properties case in SetPropertiesInCBO.
            SetPropertiesInCBO(99)
        End If
    End Sub

    Private Sub Text_Changed(eventSender As Object, eventArgs As EventArgs)

        Dim strT As String

        ' Reads Text through late binding, so any control with a Text property can be the sender.
        strT = eventSender.Text
        ' IsNumeric("") is False, so clearing the box also shows the message.
        If IsNumeric(strT) Then

        Else

            MessageBox.Show("Please enter numeric value")

        End If


    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
    End Sub

    Private Sub cboLabelPosition_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboLabelPosition.SelectedIndexChanged

        ' Keeps myPci.strLabelPosition in step with the combo each time the user picks a new
        ' position.
        myPci.strLabelPosition = sender.text

    End Sub

    Private Sub chkSingleLabel_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSingleLabel.CheckedChanged

        ' The Checked value is read late-bound from the sender and copied as it is.
        myPci.SingleLabel = sender.checked

    End Sub

    Private Sub chkCommonValue_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCommonValue.CheckedChanged

        ' Same pattern as chkSingleLabel: the box state is mirrored into myPci on every change.
        myPci.CommonValue = sender.checked

    End Sub

    Private Sub cboCompType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCompType.SelectedIndexChanged

        'get type of component selected
        'retrieve properties for that component
        Dim objCB As ComboBox

        ' The cast fails for any sender that is not a ComboBox; only cboCompType is wired to this
        ' handler.
        objCB = CType(sender, ComboBox)
        If blnForComponent = False Then
            ' When the form is not for a component, every type change rebuilds the all-properties
            ' list, and that list is filtered by cboCompType's current index.
            SetPropertiesInCBO(99)
        Else
            ' SelectedIndex -1 (nothing selected) becomes the Short -1, which matches no case in
            ' SetPropertiesInCBO, so the list is left empty after its Clear.
            SetPropertiesInCBO(CShort(objCB.SelectedIndex))
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds CheckedListBox1 from scratch for one type index: 0 to 7 use a matching component
    ''' object, 99 uses an AssyPosition and filters by category, and any other value leaves the list
    ''' cleared.
    ''' </summary>
    Private Sub SetPropertiesInCBO(ByVal intIndex As Short)
        'SPUR = 0
        'BEVEL = 1
        'SPROCKET = 2
        'GEARBELT = 3
        'BELTPULLEY = 4
        'WORMGEARSET = 5

        CheckedListBox1.Items.Clear()
        Dim shtComp As Short = -1


        ' Each branch creates an object only to read its property metadata; the string passed to
        ' each constructor is not used anywhere else in this method.
        Select Case intIndex
            Case 99
                'all props
                Dim obj As New AssyPosition("99")


                ' Walks the public properties of the reflected type; CanRead drops set-only
                ' properties before their attributes are looked up.
                For Each pi1 As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi1.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi1.Attributes
                        Try
                            ' Looks up the same property by name through TypeDescriptor so that
                            ' component-model attributes such as Browsable and Category can be
                            ' read; any exception in this lookup skips just this property and the
                            ' loop goes on.
                            Dim pca1 As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi1.Name).Attributes
                            Dim b1 As System.ComponentModel.BrowsableAttribute = CType(pca1(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            ' The filters run in a fixed order: Browsable, then the
                            ' IncludeProperty exclusions, then the duplicate check against
                            ' properties already collected.
                            If b1.Browsable Then
                                If IncludeProperty(pi1.Name) Then
                                    If InList(pi1.Name) = False Then
                                        Dim c1 As System.ComponentModel.CategoryAttribute = DirectCast(pca1(GetType(System.ComponentModel.CategoryAttribute)),
                                        System.ComponentModel.CategoryAttribute)
                                        ' InStr returns the 1-based position of the text, or 0 if
                                        ' it is absent, so a category such as "General Data"
                                        ' matches here, and so does any category that merely
                                        ' contains "General".
                                        If InStr(c1.Category.ToString, "General") <> 0 Then
                                            CheckedListBox1.Items.Add(pi1.Name)
                                        End If
                                        ' General and Mating properties are listed whatever the
                                        ' component type, and one name can be added once for each
                                        ' test it passes.
                                        If InStr(c1.Category.ToString, "Mating") <> 0 Then
                                            CheckedListBox1.Items.Add(pi1.Name)
                                        End If

                                        ' Filters by the combo's live selection, not by intIndex,
                                        ' which is 99 here; for example, with index 2 selected, a
                                        ' property whose category contains "Sprocket" is added,
                                        ' and -1 adds only General and Mating properties.
                                        Select Case cboCompType.SelectedIndex
                                            Case 0
                                                If InStr(c1.Category.ToString, "Spur") <> 0 Then
                                                    CheckedListBox1.Items.Add(pi1.Name)
                                                End If
                                            Case 1
                                                If InStr(c1.Category.ToString, "Bevel") <> 0 Then
                                                    CheckedListBox1.Items.Add(pi1.Name)
                                                End If
                                            Case 2
                                                If InStr(c1.Category.ToString, "Sprocket") <> 0 Then
                                                    CheckedListBox1.Items.Add(pi1.Name)
                                                End If
                                            Case 3
                                                If InStr(c1.Category.ToString, "Gear Belt") <> 0 Then
                                                    CheckedListBox1.Items.Add(pi1.Name)
                                                End If
                                            Case 4
                                                If InStr(c1.Category.ToString, "Belt Pulley") <> 0 Then
                                                    CheckedListBox1.Items.Add(pi1.Name)
                                                End If
                                            Case 5
                                                If InStr(c1.Category.ToString, "Worm") <> 0 Then
                                                    CheckedListBox1.Items.Add(pi1.Name)
                                                End If
                                            Case 6
                                                If InStr(c1.Category.ToString, "Spline") <> 0 Then
                                                    CheckedListBox1.Items.Add(pi1.Name)
                                                End If
                                            ' Indexes 6 and 7 both select categories containing
                                            ' "Spline".
                                            Case 7
                                                If InStr(c1.Category.ToString, "Spline") <> 0 Then
                                                    CheckedListBox1.Items.Add(pi1.Name)
                                                End If
                                        End Select

                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi1

            ' In the per-type cases there is no category filter: every readable, browsable,
            ' included and not yet listed property of the type is shown.
            Case 0
                Dim obj As New Spur("88")

                For Each pi As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi.Attributes
                        Try
                            Dim pca As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi.Name).Attributes
                            Dim b As System.ComponentModel.BrowsableAttribute = CType(pca(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            If b.Browsable Then
                                If IncludeProperty(pi.Name) Then
                                    If InList(pi.Name) = False Then
                                        ' Adds the bare property name; the check boxes start
                                        ' unchecked.
                                        CheckedListBox1.Items.Add(pi.Name)
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi

            Case 1

                Dim obj As New Bevel("88")

                For Each pi As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi.Attributes
                        Try
                            Dim pca As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi.Name).Attributes
                            Dim b As System.ComponentModel.BrowsableAttribute = CType(pca(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            If b.Browsable Then
                                If IncludeProperty(pi.Name) Then
                                    If InList(pi.Name) = False Then
                                        CheckedListBox1.Items.Add(pi.Name)
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi

            Case 2
                Dim obj As New Sprocket("88")

                For Each pi As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi.Attributes
                        Try
                            Dim pca As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi.Name).Attributes
                            Dim b As System.ComponentModel.BrowsableAttribute = CType(pca(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            If b.Browsable Then
                                If IncludeProperty(pi.Name) Then
                                    If InList(pi.Name) = False Then
                                        CheckedListBox1.Items.Add(pi.Name)
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi

            Case 3
                Dim obj As New GearBelt("88")

                For Each pi As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi.Attributes
                        Try
                            Dim pca As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi.Name).Attributes
                            Dim b As System.ComponentModel.BrowsableAttribute = CType(pca(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            ' Checks IncludeProperty both before and after Browsable; the outcome
                            ' matches the earlier cases, where it is checked only once.
                            If IncludeProperty(pi.Name) Then
                                If b.Browsable Then
                                    If IncludeProperty(pi.Name) Then
                                        If InList(pi.Name) = False Then
                                            CheckedListBox1.Items.Add(pi.Name)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi


            Case 4
                Dim obj As New BeltPulley("88")

                For Each pi As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi.Attributes
                        Try
                            Dim pca As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi.Name).Attributes
                            Dim b As System.ComponentModel.BrowsableAttribute = CType(pca(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            If IncludeProperty(pi.Name) Then
                                If b.Browsable Then
                                    If IncludeProperty(pi.Name) Then
                                        If InList(pi.Name) = False Then
                                            CheckedListBox1.Items.Add(pi.Name)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi

            Case 5
                Dim obj As New WormGearSet("88")

                For Each pi As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi.Attributes
                        Try
                            Dim pca As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi.Name).Attributes
                            Dim b As System.ComponentModel.BrowsableAttribute = CType(pca(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            If IncludeProperty(pi.Name) Then
                                If b.Browsable Then
                                    If IncludeProperty(pi.Name) Then
                                        If InList(pi.Name) = False Then
                                            CheckedListBox1.Items.Add(pi.Name)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi


            Case 6
                ' Indexes 6 and 7 use separate external and internal spline types, even though the
                ' all-properties branch treats both with the same "Spline" match.
                Dim obj As New SplineExternal("88")

                For Each pi As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi.Attributes
                        Try
                            Dim pca As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi.Name).Attributes
                            Dim b As System.ComponentModel.BrowsableAttribute = CType(pca(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            If IncludeProperty(pi.Name) Then
                                If b.Browsable Then
                                    If IncludeProperty(pi.Name) Then
                                        If InList(pi.Name) = False Then
                                            CheckedListBox1.Items.Add(pi.Name)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi

            Case 7
                Dim obj As New SplineInternal("88")

                For Each pi As System.Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead Then
                        Dim attributes As System.Reflection.PropertyAttributes = pi.Attributes
                        Try
                            Dim pca As System.ComponentModel.AttributeCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)(pi.Name).Attributes
                            Dim b As System.ComponentModel.BrowsableAttribute = CType(pca(GetType(System.ComponentModel.BrowsableAttribute)),
                            System.ComponentModel.BrowsableAttribute)
                            If IncludeProperty(pi.Name) Then
                                If b.Browsable Then
                                    If IncludeProperty(pi.Name) Then
                                        If InList(pi.Name) = False Then
                                            CheckedListBox1.Items.Add(pi.Name)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next pi
        End Select


    End Sub
    ''' <summary>
    ''' Linear scan over myYGI.colProperties that compares PropertyName exactly with the candidate
    ''' name, so names already collected are not offered again; an empty collection returns False.
    ''' </summary>
    Private Function InList(strTest As String) As Boolean
        'Return TRUE if this property was previously added to list
        For Each objPci As PropertyCI_YGI In myYGI.colProperties
            ' The comparison is a plain string equality, so the candidate must match PropertyName
            ' exactly to count as already present.
            If objPci.PropertyName = strTest Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Public filter of names; for example "Gear_Type" gives False and any name not listed below
    ''' gives True.
    ''' </summary>
    Public Function IncludeProperty(ByVal strText As String) As Boolean
        'Return false for properties that this form does not include

        Select Case strText
            ' The empty Case branches do nothing but end the Select, so control drops to the final
            ' Return False for these four names.
            Case "Part_Color"
            Case "Component_at_this_location"
            Case "Gear_Type"
            Case "Mating_Assembly_Position"

            Case Else
                Return True
        End Select
        ' Reached only for the four excluded names, since Case Else has already returned True.
        Return False
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Sets the same flags as btnADD, so the caller cannot tell from these flags which of the
        ' two buttons closed the dialog.
        Canceled = False
        blnKeepOpen = False
        Me.Close()
    End Sub

End Class
