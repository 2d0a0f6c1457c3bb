' Writes typed custom properties onto Inventor part documents and offers three note commands
' driven by the active assembly position. SetCustomInfo gets its target set from GetCustomPropOBJ,
' which also stores the document's property sets in the module field oPropsets, and SetCustomInfo
' keeps the result in the module field objCustomPropertySet. Each InsertAnnotations routine reads
' objActivePosition, returns quietly when it is Nothing, fetches note lines from it and then shows
' a message box.
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization.Formatters.Soap
Imports Microsoft.VisualBasic.FileIO
Imports Inventor

Partial Module CadRoutines

    ''' <summary>
    ''' Creates or overwrites one named custom property typed by InfoType: "NUM" stores dblValue,
    ''' "BLN" stores True only when strValue is "YES" in any letter case, and "STR" stores strValue.
    ''' Any other InfoType stores nothing. Action and InfoType are compared upper-cased, so "new"
    ''' and "NEW" behave alike.
    ''' </summary>
    Public Sub SetCustomInfo(ByVal objCadPart As Object, ByVal strName As String, ByVal InfoType As String, ByVal strValue As String, ByVal dblValue As Double, ByVal Action As String)

        Dim oCustomProp As Inventor.Property = Nothing
        Dim vbln As Boolean
        Dim vNum As Object = Nothing

        ' A "SAVE" action returns before any lookup, leaving objCustomPropertySet as it was.
        If UCase(Action) = "SAVE" Then Exit Sub

        ' objCadPart arrives as Object and is cast to PartDocument at this call. A lookup that
        ' yields Nothing stops with a message instead of throwing.
        objCustomPropertySet = GetCustomPropOBJ(objCadPart)
        If objCustomPropertySet Is Nothing Then
            MessageBox.Show("Error saving custom properties, objCustomPropertySet Is Nothing.", "NorlaTo",
              MessageBoxButtons.OK)
            Exit Sub
        End If

        Select Case UCase(Action)

            Case "NEW", "UPDATE"

                If objCustomPropertySet Is Nothing Then
                    MessageBox.Show("Error setting new or update custom properties, objCustomPropertySet Is Nothing.",
                      "NorlaTo", MessageBoxButtons.OK)
                    Exit Sub
                End If

                ' NEW and UPDATE share one path. Add is tried first, and any exception it raises
                ' is treated as the property already being present, so the existing item's Value
                ' is overwritten instead.
                Try
                    Select Case UCase(InfoType)

                        Case "NUM"
                            vNum = dblValue
                            objCustomPropertySet.Add(vNum, strName, Missing.Value)

                        Case "BLN"
                            If UCase(strValue) = "YES" Then
                                vbln = True
                            Else
                                vbln = False
                            End If
                            objCustomPropertySet.Add(vbln, strName, Missing.Value)

                        Case "STR"
                            objCustomPropertySet.Add(strValue, strName, Missing.Value)

                    End Select

                Catch ex As Exception
                    ' vbln was set before Add ran, so a "BLN" update reuses the same value; for
                    ' example, strValue "Yes" gives True here as well. If Item cannot find
                    ' strName, its exception is not caught and reaches the caller.
                    oCustomProp = objCustomPropertySet.Item(strName)
                    Select Case UCase(InfoType)
                        Case "NUM"
                            oCustomProp.Value = dblValue
                        Case "BLN"
                            oCustomProp.Value = vbln
                        Case "STR"
                            oCustomProp.Value = strValue
                    End Select
                End Try

            Case "READ"
            Case "DELETE"
        End Select

    End Sub

    ''' <summary>
    ''' Returns Nothing for a null document, for any document type other than a part, or when any
    ''' step throws, so callers need only a Nothing check.
    ''' </summary>
    Public Function GetCustomPropOBJ(objPartCad As PartDocument) As PropertySet

        If objPartCad Is Nothing Then
            Return Nothing
        Else
            Try
                If objPartCad.DocumentType = DocumentTypeEnum.kPartDocumentObject Then
                    If Not (objPartCad Is Nothing) Then

                        oPropsets = objPartCad.PropertySets
                        ' oPropsets is module-level, so each call replaces the property sets
                        ' stored by the previous call. The set itself is fetched by its GUID key.
                        Return oPropsets.Item("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}")
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If

            Catch Except As Exception
                Return Nothing
            End Try
        End If

    End Function

    Public Sub InsertAnnotationsPlanetAssemblyNote(ByVal AsText As Boolean)

        Dim objPreviousDefaultDim As Options.enmDecimalPlaces

        '* temporarily set default dimension rounding to 1
        objPreviousDefaultDim = objOptions.Decimal_Places
        objOptions.Decimal_Places = Options.enmDecimalPlaces.Normal
        '* return dimension rounding to original setting
        objOptions.Decimal_Places = objPreviousDefaultDim

        Dim objPos As AssyPosition = objActivePosition
        Dim strBalloonText As String = ""
        Dim NoteText() As String

        If objPos Is Nothing Then
            Exit Sub
        End If

        ' The note lines are fetched, and the command then reports through a message box that it
        ' is unavailable for this Inventor version.
        NoteText = objPos.GetPlanetAssemblyNoteText()

        MessageBox.Show("Sorry, this function is not available for the Inventor version at this time.", "NorlaTo",
          MessageBoxButtons.OK)

        '* return dimension rounding to original setting
        objOptions.Decimal_Places = objPreviousDefaultDim

    End Sub

    Public Sub InsertAnnotationsGearAssemblyNote(ByVal AsText As Boolean)

        Dim objPreviousDefaultDim As Options.enmDecimalPlaces

        '* temporarily set default dimension rounding to 1
        objPreviousDefaultDim = objOptions.Decimal_Places
        objOptions.Decimal_Places = Options.enmDecimalPlaces.Normal
        '* return dimension rounding to original setting
        objOptions.Decimal_Places = objPreviousDefaultDim

        Dim objPos As AssyPosition = objActivePosition
        Dim strBalloonText As String = ""
        Dim NoteText() As String

        If objPos Is Nothing Then
            Exit Sub
        End If

        NoteText = objPos.GetAssemblyNoteText()

        ' A result of zero or one line is read as the position lacking a gear-mated spur
        ' component. The saved rounding is restored before this early exit.
        If NoteText.Length <= 1 Then
            MessageBox.Show("The active assembly position does not contain a spur component with a gear mate.",
              "NorlaTo", MessageBoxButtons.OK)
            '* return dimension rounding to original setting
            objOptions.Decimal_Places = objPreviousDefaultDim
            Exit Sub
        End If

        MessageBox.Show("Sorry, this function is not available for the Inventor version at this time.", "NorlaTo",
          MessageBoxButtons.OK)

        '* return dimension rounding to original setting
        objOptions.Decimal_Places = objPreviousDefaultDim

    End Sub

    Public Sub InsertAnnotationsSplineAssembly(ByVal AsText As Boolean)

        Dim objPos As AssyPosition = objActivePosition
        Dim strBalloonText As String = ""
        Dim NoteText() As String

        If objPos Is Nothing Then
            Exit Sub
        End If

        NoteText = objPos.GetSplineAssemblyNoteText()

        ' Uses the same one-line threshold and gear-mate message as the gear note, so a spline
        ' position yielding a single line gets that message and returns.
        If NoteText.Length <= 1 Then
            MessageBox.Show("The active assembly position does not contain a spur component with a gear mate.",
              "NorlaTo", MessageBoxButtons.OK)
            Exit Sub
        End If

        MessageBox.Show("Sorry, this function is not available for the Inventor version at this time.", "NorlaTo",
          MessageBoxButtons.OK)

    End Sub

End Module
