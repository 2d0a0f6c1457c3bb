' Routes user edits in a grid of per-component and per-assembly-position controls back onto the
' underlying objects through reflection. Each control name carries a prefix letter, a property
' name and one trailing digit that selects the column. Clicks use these names to pick the active
' property row and the active assembly position. Enter or focus loss writes the typed text into
' the matching property of one column, or of every column when the row holds a common value. Combo
' changes hand off to SetComponent or SetProperty, and each edit path ends with subRefresh and
' objDraleLor.Redraw.
Option Explicit On

Imports NorlaTo.Geometry
Imports NorlaTo.ManufacturingDXF
Imports NorlaTo.Calculation
Imports NorlaTo.ManufacturingGLEASON
Imports NorlaTo.Formulas
Imports NorlaTo.DIN_ISO
Imports System.IO.Ports
Imports System.Management
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.Data.OleDb
Imports HaspNet.Windows.Forms
Imports System.Reflection


Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Records which property row was clicked so Control_LostFocus knows whether the edit applies
    ''' to one column or all of them.
    ''' </summary>
    Private Sub Control_Click(sender As Object, eventArgs As EventArgs)

        ' The name minus its digit is compared against both prefixes, so "cHelixAngle3" and
        ' "aHelixAngle3" both select the HelixAngle row. If no row matches, myActiveROW keeps its
        ' previous value.
        For Each myPCI As PropertyCI_YGI In myYGI.colProperties
            If "c" & myPCI.PropertyName = Strings.Left(sender.name, sender.name.length - 1) _
                    Or "a" & myPCI.PropertyName = Strings.Left(sender.name, sender.name.length - 1) Then
                myActiveROW = myPCI
                Exit For
            End If
        Next

        If Strings.Left(sender.name, 1) = "a" Then
            ' Only the last character is read, so column ids are limited to 1 through 9. A
            ' non-digit gives Val result 0.
            Dim id As Int16 = Val(Strings.Right(sender.name, 1))

            Dim myCombo As ComboBox = GetComboBoxByName("AAssemblyPosition" & id.ToString)

            If Not myCombo Is Nothing Then


                ' The assembly position is looked up by the text shown in that column's combo. The
                ' active position, its component and the property grid then follow it.
                Dim ap As AssyPosition = GetAPbyName(myCombo.Text)
                If ap IsNot Nothing Then
                    objActivePosition = ap
                    objActiveComponent = ap.objComponent
                    objDraleLor.grdData.SelectedObject = objActiveComponent
                    objDraleLor.UpdateActivePartLists("ACTIVECOMPONENT")
                    objDraleLor.Refresh()
                End If

            End If


        End If
    End Sub
    ''' <summary>
    ''' Combos whose name does not end in a digit are ignored. Component and assembly combos
    ''' (upper-case C or A) change which object the column holds, and any other combo changes a
    ''' property value.
    ''' </summary>
    Private Sub Control_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim myCombo As ComboBox = DirectCast(sender, ComboBox)
        Dim ID As Int16

        If IsNumeric(Strings.Right(myCombo.Name, 1)) Then
            ID = Val(Strings.Right(myCombo.Name, 1))
        Else
            Exit Sub

        End If

        If Strings.Left(myCombo.Name, 1) = "C" Or Strings.Left(myCombo.Name, 1) = "A" Then
            SetComponent(ID)
        Else
            SetProperty(sender)
        End If

        subRefresh()
        objDraleLor.Redraw()
    End Sub

    ''' <summary>
    ''' Enter commits the edit immediately. The static check in Control_LostFocus then stops the
    ''' later real focus loss from applying the same text twice.
    ''' </summary>
    Private Sub Control_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            Control_LostFocus(sender, e)
        End If
    End Sub


    Private Sub Control_LostFocus(sender As Object, e As EventArgs)
        ' Ae and Be persist across calls and hold the last committed control name and text, so an
        ' unchanged edit skips the write loop but still refreshes.
        Static Ae As String
        Static Be As Object

        Dim ControlName As String = sender.name 'i.e AhelixAngle3
        Dim ID As Int16 = Val(Strings.Right(ControlName, 1)) 'gets the id i.e.  3
        ' Strips the prefix letter and the trailing digit. For example, "cHelixAngle3" gives ID 3
        ' and PropX "HelixAngle".
        Dim PropX As String = Mid(ControlName, 2, ControlName.Length - 2) 'i.e. HelixAngle

        If Ae <> sender.name Or Be <> sender.text Then
            Ae = sender.name
            Be = sender.text

            Dim fromid As Short
            Dim toid As Short

            ' A row marked CommonValue, or no active row at all, writes the value into every
            ' column from 1 to NumberComponents. Otherwise only the edited column is written.
            If myActiveROW Is Nothing Then
                fromid = 1
                toid = myYGI.NumberComponents
            Else
                If myActiveROW.CommonValue Then
                    fromid = 1
                    toid = myYGI.NumberComponents
                Else
                    fromid = ID
                    toid = ID
                End If
            End If


            For i As Short = fromid To toid

                If Strings.Left(ControlName, 1) = "c" Then
                    Dim cc As String = "CComponent" & i.ToString
                    ' Each column's component is found through the name shown in its CComponent
                    ' combo, not stored directly on the text box.
                    Dim myComboCC As ComboBox = GetComboBoxByName(cc)

                    If Not myComboCC Is Nothing Then

                        Dim innerObject As Object = GetComponentByName(myComboCC.Text)

                        Dim myProperty As PropertyInfo = GetComponentPropertyByName(innerObject, PropX)
                        If Not myProperty Is Nothing Then

                            If myProperty.CanWrite Then
                                If TypeOf (sender) Is TextBox Then

                                    ' The property type is inferred from the getter's signature
                                    ' text, and Boolean is tested first. Any text containing "t"
                                    ' sets True, so "True" gives True while "false" or "yes" give
                                    ' False.
                                    If InStr(myProperty.GetGetMethod.ToString, "Boolean") <> 0 Then
                                        Dim X = LCase(sender.text)
                                        If InStr(X, "t") <> 0 Then
                                            myProperty.SetValue(innerObject, True, Nothing)
                                        Else
                                            myProperty.SetValue(innerObject, False, Nothing)
                                        End If

                                    ElseIf InStr(myProperty.GetGetMethod.ToString, "Int32") <> 0 Then
                                        ' Val reads the leading number and ignores the rest, so
                                        ' "12mm" stores 12 and non-numeric text stores 0.
                                        Dim iI As Int32 = Val(sender.text)
                                        myProperty.SetValue(innerObject, iI, Nothing)

                                    ElseIf InStr(myProperty.GetGetMethod.ToString, "System.String") <> 0 Then
                                        If sender.text <> myProperty.GetValue(innerObject, Nothing) Then myProperty.SetValue(innerObject, sender.text, Nothing)
                                    Else
                                        ' For other types the raw text is tried first. If that
                                        ' throws, the Val double is tried, and if that also
                                        ' throws, an Int16 is tried. A value such as "2.5"
                                        ' therefore lands as a Double when the property accepts
                                        ' one.
                                        If sender.text <> myProperty.GetValue(innerObject, Nothing) Then
                                            Try
                                                myProperty.SetValue(innerObject, sender.text, Nothing)
                                            Catch exc As Exception
                                                Try
                                                    Dim dValue As Double = Val(sender.text)
                                                    myProperty.SetValue(innerObject, dValue, Nothing)
                                                Catch exc2 As Exception
                                                    Dim h As Int16 = Val(sender.text)
                                                    myProperty.SetValue(innerObject, h, Nothing)
                                                End Try
                                            End Try
                                        End If
                                    End If
                                    ' Writes the property's stored value back into the box, so the
                                    ' user sees what the object actually accepted after
                                    ' conversion.
                                    sender.text = myProperty.GetValue(innerObject, Nothing)

                                ElseIf TypeOf (sender) Is ComboBox Then

                                End If
                            End If
                        End If
                    End If

                ElseIf Strings.Left(ControlName, 1) = "a" Then
                    ' Assembly columns take their object from the AAssemblyPosition combo. Unlike
                    ' the component branch, the box text is not rewritten afterwards.
                    Dim cc As String = "AAssemblyPosition" & i.ToString
                    Dim myComboCC As ComboBox = GetComboBoxByName(cc)

                    If Not myComboCC Is Nothing Then
                        Dim ap As AssyPosition = GetAPbyName(myComboCC.Text)
                        Dim myProperty As PropertyInfo = GetComponentPropertyByName(ap, PropX)
                        If Not myProperty Is Nothing Then


                            If myProperty.CanWrite Then
                                If TypeOf (sender) Is TextBox Then

                                    If InStr(myProperty.GetGetMethod.ToString, "Boolean") <> 0 Then
                                        Dim X = LCase(sender.text)
                                        If InStr(X, "t") <> 0 Then
                                            myProperty.SetValue(ap, True, Nothing)
                                        Else
                                            myProperty.SetValue(ap, False, Nothing)
                                        End If

                                    ElseIf InStr(myProperty.GetGetMethod.ToString, "Int16") <> 0 Then

                                        ' Int16 properties are handled explicitly here. A value is
                                        ' written only when the text differs from the current
                                        ' value.
                                        Dim iI As Int16 = Val(sender.text)
                                        If sender.text <> myProperty.GetValue(ap, Nothing) Then
                                            myProperty.SetValue(ap, iI, Nothing)
                                        End If
                                    ElseIf InStr(myProperty.GetGetMethod.ToString, "Int32") <> 0 Then

                                        Dim iI As Int32 = Val(sender.text)
                                        If sender.text <> myProperty.GetValue(ap, Nothing) Then
                                            myProperty.SetValue(ap, iI, Nothing)
                                        End If
                                    Else
                                        If sender.text <> myProperty.GetValue(ap, Nothing) Then
                                            myProperty.SetValue(ap, sender.text, Nothing)
                                        End If

                                    End If
                                End If
                            End If

                        End If
                    End If
                End If
            Next
        End If
        ' Runs even when the static check skipped the write, so every Enter or focus loss redraws
        ' the form and the drawing.
        subRefresh()
        objDraleLor.Redraw()
    End Sub

End Class
