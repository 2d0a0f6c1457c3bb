' Handles mouse-driven layout editing on the gear form. While dragging is enabled,
' Control_MouseMove sets the cursor, then resizes or moves the control under the mouse, snapping
' moves to a 4-pixel grid and recording every control's location. In the horizontal layout,
' SetDragColors marks a group of related boxes cyan, and UpdateBoxPositionsByMouseDrag shifts
' every cyan box by the dragged box's change since pntBoxLastLocation, so the group moves
' together. RestoreDragColors clears that marking, and edits set IsDirty, which puts an asterisk
' in the window title.
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Drawing

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Management
Imports System.Windows.Forms
Imports System.Windows.Forms.ComboBox
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Management.Automation
Imports System.Runtime.Serialization.Formatters.Soap

Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

    'mouse control


    Private Sub Control_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        ' Labels cannot be dragged in the horizontal layout, so their mouse moves are ignored
        ' entirely, cursor changes included.
        If TypeOf sender Is Label And myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
            Exit Sub
        End If

        If blnDragOK = False Then Exit Sub

        If blnDragOK = True Then

            ' Either menu's drag option turns on drag cursors. In FreeForm a pointer within 8
            ' pixels of the control's right edge shows the resize cursor, and anywhere else the
            ' move cursor. Outside FreeForm only controls whose name ends in 1 get the move
            ' cursor. Any mouse movement while drag is enabled marks the form dirty, even with no
            ' button pressed.
            If mnuEditEnableDrag.Checked = True Or mnuContextEnableDrag.Checked = True Then
                If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.FreeForm Then
                    Dim pntMouse = Me.PointToClient(Control.MousePosition)
                    Dim pntLoc As New Point(pntMouse.X - intOx, pntMouse.Y - intOy)
                    If pntMouse.X > sender.location.x + sender.width - 8 Then
                        sender.Cursor = Cursors.SizeWE
                    Else
                        sender.Cursor = Cursors.SizeAll
                    End If
                Else
                    If Microsoft.VisualBasic.Right(sender.name, 1) = "1" Then
                        sender.Cursor = Cursors.SizeAll
                    End If
                End If
                IsDirty = True
            Else
                ' With drag disabled, cursors go back to the normal ones for a label or an
                ' editable box.
                If TypeOf sender Is Label Then
                    sender.cursor = Cursors.Default
                Else
                    sender.cursor = Cursors.IBeam
                End If
            End If

            If e.Button = MouseButtons.Left Then
                ' Resizing or moving needs both the left button and the Edit menu's drag option;
                ' the context menu's option only affects the cursors above.
                If mnuEditEnableDrag.Checked = True Then

                    If blnEnableResize = True Then
                        sender.Cursor = Cursors.SizeWE

                        Dim pntMouse = Me.PointToClient(Control.MousePosition)
                        Dim pntLoc As New Point(pntMouse.X - intOx, pntMouse.Y - intOy)
                        Dim intDiffX As Integer

                        Dim pntDrag = Me.PointToClient(Control.MousePosition)
                        ' Width grows by the horizontal mouse travel since the last event. For
                        ' example, moving from X 100 to 112 turns a 200 wide box into 212. The
                        ' width is then clamped to 40..300, and the reference point is advanced so
                        ' the next event adds only new travel.
                        intDiffX = pntDrag.X - pntBoxWidthLocation.X
                        sender.width += intDiffX
                        If sender.width > 300 Then
                            sender.width = 300
                        End If
                        If sender.width < 40 Then
                            sender.width = 40
                        End If
                        pntBoxWidthLocation = Me.PointToClient(Control.MousePosition)
                        IsDirty = True
                    Else
                        sender.Cursor = Cursors.SizeAll
                        ' CAP screen to grid of 4 pixels
                        Dim pntMove = Me.PointToClient(Control.MousePosition)
                        Dim pntLoc As New Point(pntMove.X - intOx, pntMove.Y - intOy)
                        Dim intX As Integer = pntLoc.X
                        Dim intY As Integer = pntLoc.Y
                        ' Dividing with / gives a Double that is rounded back to Integer, so
                        ' coordinates snap to the nearest multiple of 4 rather than down: X 10
                        ' gives 2.5, which rounds to 2 and yields 8, while X 14 gives 3.5, which
                        ' rounds to 4 and yields 16.
                        intX = intX / 4
                        intX = intX * 4
                        intY = intY / 4
                        intY = intY * 4
                        pntLoc = New Point(intX, intY)
                        ' A snapped position must be strictly between 0 and the form width minus
                        ' the control width, and between 0 and 60 pixels short of the form height.
                        ' Any other position is dropped rather than clamped, so the control stays
                        ' where it was.
                        If pntLoc.X > 0 And pntLoc.X < Me.Width - sender.width Then
                            If ((pntLoc.Y > 0) And (pntLoc.Y < Me.Height - 60)) Then
                                sender.Location = pntLoc
                            End If
                        End If
                        ' The group follow must run before pntBoxLastLocation is updated, because
                        ' UpdateBoxPositionsByMouseDrag measures the move against that old
                        ' location.
                        If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.Horizontal Then
                            UpdateBoxPositionsByMouseDrag(sender)
                            UpdateLabelPositions()
                        End If
                        pntBoxLastLocation = sender.location


                    End If
                    ' Positions are recorded after every resize or move step, including steps
                    ' rejected by the bounds check.
                    RecordAllControlLocations()
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Setting the flag rewrites the title, adding an asterisk when it is true and removing it when
    ''' false.
    ''' </summary>
    Public Property IsDirty As Boolean

        Get
            Return m_blnIsDirty
        End Get
        Set(ByVal value As Boolean)
            m_blnIsDirty = value
            If m_blnIsDirty = True Then
                Me.Text = "YourGear - " & myYGI.Get_YGI_Name & " *"
            Else
                Me.Text = "YourGear - " & myYGI.Get_YGI_Name
            End If
        End Set
    End Property

    Public Sub UpdateAll()
        UpdateBoxPositionsByRecordedPositions()
        UpdateLabelPositions()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Undoes SetDragColors' marking: editable boxes go back to white and labels to the interface's
    ''' label colour.
    ''' </summary>
    Public Sub RestoreDragColors()

        Dim obj As Object
        For Each obj In Me.Controls
            If TypeOf obj Is TextBox Or TypeOf obj Is ComboBox Then
                obj.backcolor = System.Drawing.Color.White
            ElseIf TypeOf obj Is Label Then
                obj.backcolor = myYGI.LabelColor
            End If
        Next
    End Sub

    Public Sub SetDragColors(ByVal objBox As Object)
        ' Group marking only applies with Edit drag enabled and a non-FreeForm layout; a null or
        ' unnamed control is ignored.
        If mnuEditEnableDrag.Checked = False Then Exit Sub
        If objBox Is Nothing Then Exit Sub
        If objBox.Name = "" Then Exit Sub
        If myYGI.LayOutStyle = YourGearInterface.enmLayoutStyle.FreeForm Then
            Exit Sub
        End If


        Dim strSeco As String = ""

        If TypeOf objBox Is ComboBox Or TypeOf objBox Is TextBox Then
            objBox.backcolor = System.Drawing.Color.Cyan
        End If

        Dim obj As Object

        ' The branch is chosen by the name's first letter and last character. An uppercase C or A
        ' ending in 1 marks the whole series, labels included, whose names start with that letter
        ' in either case.
        If Microsoft.VisualBasic.Left(objBox.name, 1) = "C" And Microsoft.VisualBasic.Right(objBox.Name, 1) = "1" Then
            For Each obj In Me.Controls

                If TypeOf obj Is TextBox Or TypeOf obj Is ComboBox Or TypeOf obj Is Label Then
                    If LCase(Microsoft.VisualBasic.Left(obj.name, 1)) = "c" Then ' the same series
                        obj.backcolor = System.Drawing.Color.Cyan
                    End If
                End If
            Next

        ElseIf Microsoft.VisualBasic.Left(objBox.name, 1) = "A" And Microsoft.VisualBasic.Right(objBox.Name, 1) = "1" Then
            For Each obj In Me.Controls
                If TypeOf obj Is TextBox Or TypeOf obj Is ComboBox Or TypeOf obj Is Label Then
                    If LCase(Microsoft.VisualBasic.Left(obj.name, 1)) = "a" Then ' the same series
                        obj.backcolor = System.Drawing.Color.Cyan
                    End If
                End If
            Next

        ElseIf Microsoft.VisualBasic.Left(objBox.name, 1) = "C" And Val(Microsoft.VisualBasic.Right(objBox.Name, 1)) > 1 Then
            ' An uppercase name ending in a digit above 1 marks only boxes of that series with the
            ' same final digit, and no labels. Only the last character is compared, so names
            ' ending in 12 and 2 match each other.
            For Each obj In Me.Controls
                If TypeOf obj Is TextBox Or TypeOf obj Is ComboBox Then
                    If LCase(Microsoft.VisualBasic.Left(obj.name, 1)) = "c" And Val(Microsoft.VisualBasic.Right(objBox.Name, 1)) = Val(Microsoft.VisualBasic.Right(obj.Name, 1)) Then
                        obj.backcolor = System.Drawing.Color.Cyan
                    End If
                End If
            Next


        ElseIf Microsoft.VisualBasic.Left(objBox.name, 1) = "A" And Val(Microsoft.VisualBasic.Right(objBox.Name, 1)) > 1 Then
            For Each obj In Me.Controls
                If TypeOf obj Is TextBox Or TypeOf obj Is ComboBox Then
                    If LCase(Microsoft.VisualBasic.Left(obj.name, 1)) = "a" And Val(Microsoft.VisualBasic.Right(objBox.Name, 1)) = Val(Microsoft.VisualBasic.Right(obj.Name, 1)) Then
                        obj.backcolor = System.Drawing.Color.Cyan
                    End If
                End If
            Next


        ElseIf (Microsoft.VisualBasic.Left(objBox.name, 1) = "c" Or Microsoft.VisualBasic.Left(objBox.name, 1) = "a") And Val(Microsoft.VisualBasic.Right(objBox.Name, 1)) = 1 Then
            ' A lowercase c or a name ending in 1 marks the boxes that share its name up to the
            ' last character, plus the label named exactly that prefix. For example, cWeight1
            ' marks cWeight1, cWeight2 and the label cWeight. A name ending in 0 or a non-digit
            ' matches no branch, so only the box itself is marked.
            For Each obj In Me.Controls
                If TypeOf obj Is TextBox Or TypeOf obj Is ComboBox Then
                    If Microsoft.VisualBasic.Left(obj.NAME, obj.NAME.LENGTH - 1) = Microsoft.VisualBasic.Left(objBox.NAME, objBox.NAME.LENGTH - 1) Then
                        obj.backcolor = System.Drawing.Color.Cyan
                    End If
                End If
                If TypeOf obj Is Label Then
                    If Microsoft.VisualBasic.Left(obj.NAME, obj.NAME.LENGTH) = Microsoft.VisualBasic.Left(objBox.NAME, objBox.NAME.LENGTH - 1) Then
                        obj.backcolor = System.Drawing.Color.Cyan
                    End If
                End If

            Next

        Else
        End If


    End Sub

    Public Sub UpdateBoxPositionsByMouseDrag(ByVal objBox As Object)
        ' Update the location of ALL boxes by the amount that chnaged for one


        If objBox Is Nothing Then Exit Sub
        If objBox.Name = "" Then Exit Sub

        Dim strSeco As String = ""

        ' Offsets are the previous position minus the current one, so subtracting them moves each
        ' cyan box by the dragged box's travel. For example, last (100,50) and now (108,50) give
        ' -8,0, which moves a box at (200,90) to (208,90).
        Dim intOffsetWidth As Int16 = pntBoxLastLocation.X - objBox.location.x
        Dim intOffsetHeight As Int16 = pntBoxLastLocation.Y - objBox.location.y

        For Each obj As Object In Me.Controls
            If TypeOf obj Is TextBox Or TypeOf obj Is ComboBox Then
                If objBox.name <> obj.name Then
                    ' Every other box, marked or not, has its width and font reset to the
                    ' interface's textbox settings.
                    obj.width = myYGI.TextBoxWidth
                    obj.font = myYGI.myFontTextbox
                    If obj.BackColor = Color.Cyan Then
                        Dim mypnt As Point
                        ' move everything that is cyan
                        mypnt = New Point(obj.location.x - intOffsetWidth, obj.location.y - intOffsetHeight)
                        obj.location = mypnt
                    End If
                End If
            End If
        Next
        ' The shifted locations are recorded once all boxes have moved.
        RecordAllControlLocations()
    End Sub


End Class
