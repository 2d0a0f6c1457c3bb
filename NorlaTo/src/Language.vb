' Maps a language code and a revision number to the default feature, axis and annotation names a
' model tree shows, and rewrites a fixed-layout date string into the layout of the current
' short-date setting. Every name property branches on MyLanguage, and the extrude and revolve
' names also branch on swRevisionNumber, so these two private properties decide each result.
' MyLanguage returns "eng" as written, so Case Else supplies every name. GetLanguage shows how a
' code can be read from the user's regional registry settings. ConvertDate shares no state with
' the properties.
Imports Microsoft.Win32

''' <summary>
''' Holds no fields; every value is worked out again on each read from the two private properties,
''' so changing either one changes all results at once.
''' </summary>
Public Class Language
    ''' <summary>
    ''' Only the German codes get a different word; every other branch, Case Else included, returns
    ''' the English text.
    ''' </summary>
    Public ReadOnly Property Annotations As String
        Get
            Select Case MyLanguage
                Case "plk"
                    Return "Annotations"
                Case "deu", "del", "dea", "des"
                    Return "Beschriftung"
                Case "fra"
                    Return "Annotations"
                Case "frs"
                    Return "Annotations"
                Case "esm", "esn"
                    Return "Annotations"
                Case "ita", "its"
                    Return "Annotations"

                Case Else 'eng
                    Return "Annotations"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Below revision 11 each language gets a "Base-" prefixed name, and from 11 on a name ending
    ''' in the counter 1. With swRevisionNumber at 24 in debug builds and MyLanguage at "eng", the
    ''' result is "Revolve1". The "frs" group has no separate revision-11 branch, and for
    ''' "esm"/"esn" revision 11 still gives the Base- name.
    ''' </summary>
    Public ReadOnly Property BaseRevolve As String
        Get
            Select Case MyLanguage
                Case "plk"
                    If swRevisionNumber < 11 Then
                        Return "Base-Revolve"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Revolve1"
                    Else
                        Return "Revolve1"
                    End If
                Case "deu", "del", "dea", "des"
                    If swRevisionNumber < 11 Then
                        Return "Basis-Rotation"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Rotation1"
                    Else
                        Return "Rotation1"
                    End If
                Case "fra"
                    If swRevisionNumber < 11 Then
                        Return "Base-Révolution"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Révolution1"
                    Else
                        Return "Révolution1"
                    End If
                Case "frs"
                    If swRevisionNumber < 11 Then
                        Return "Base-Révolution"
                    Else
                        Return "Boss.-Révol.1"
                    End If
                Case "esm", "esn"
                    If swRevisionNumber < 11 Then
                        Return "Base-Revolución"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Base-Revolución"
                    Else
                        Return "Revolución1"
                    End If
                Case "ita", "its"
                    If swRevisionNumber < 11 Then
                        Return "Base-Rivoluzione"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Aggetto-Rivoluzione1"
                    Else
                        Return "Rivoluzione1"
                    End If
                Case Else 'eng
                    If swRevisionNumber < 11 Then
                        Return "Base-Revolve"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Revolve1"
                    Else
                        Return "Revolve1"
                    End If
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the same revision split as BaseRevolve. Worked case for "ita": revision 10 gives
    ''' "Base-Estrusione", 11 gives "Estrusione-Estrudi1", and 12 or above gives "Estrusione1". For
    ''' "plk" the revision-11 name is localized, while later revisions give "Extrude1".
    ''' </summary>
    Public ReadOnly Property BaseExtrude As String
        Get
            Select Case MyLanguage
                Case "plk"
                    If swRevisionNumber < 11 Then
                        Return "Base-Extrude"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Wyciagniecie1"
                    Else
                        Return "Extrude1"
                    End If
                Case "deu", "del", "dea", "des"
                    If swRevisionNumber < 11 Then
                        Return "Basis-Linear austragen"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Linear austragen1"
                    Else
                        Return "Linear austragen1"
                    End If
                Case "fra"
                    If swRevisionNumber < 11 Then
                        Return "Base-Extrusion"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Extrusion1"
                    Else
                        Return "Extrusion1"
                    End If
                Case "frs"
                    If swRevisionNumber < 11 Then
                        Return "Base-Extrusion"
                    Else
                        Return "Boss.-Extru.1"
                    End If
                Case "esm", "esn"
                    If swRevisionNumber < 11 Then
                        Return "Base-Extruir"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Extruir1"
                    Else
                        Return "Extruir1"
                    End If
                Case "ita", "its"
                    If swRevisionNumber < 11 Then
                        Return "Base-Estrusione"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Estrusione-Estrudi1"
                    Else
                        Return "Estrusione1"
                    End If
                Case Else 'eng
                    If swRevisionNumber < 11 Then
                        Return "Base-Extrude"
                    ElseIf swRevisionNumber = 11 Then
                        Return "Extrude1"
                    Else
                        Return "Extrude1"
                    End If
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Does not depend on the revision; only the language picks the text. For example, "deu" gives
    ''' "Achse1".
    ''' </summary>
    ReadOnly Property Axis1 As String
        Get
            Select Case MyLanguage
                Case "plk"
                    Return "Os1"
                Case "deu", "del", "dea", "des"
                    Return "Achse1"
                Case "fra"
                    Return "Axe1"
                Case "frs"
                    Return "Axe1"
                Case "esm", "esn"
                    Return "Eje1"
                Case "ita", "its"
                    Return "Asse1"

                Case Else 'eng
                    Return "Axis1"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mirrors Axis1 with the counter 2, so a language group added to one property needs the same
    ''' case here.
    ''' </summary>
    ReadOnly Property Axis2 As String
        Get
            Select Case MyLanguage
                Case "plk"
                    Return "Os2"
                Case "deu", "del", "dea", "des"
                    Return "Achse2"
                Case "fra"
                    Return "Axe2"
                Case "frs"
                    Return "Axe2"
                Case "esm", "esn"
                    Return "Eje2"
                Case "ita", "its"
                    Return "Asse2"

                Case Else 'eng
                    Return "Axis2"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Every branch returns the same text, so the result never depends on the language. The Select
    ''' keeps the shape of the other properties, so one case can take a localized name without
    ''' restructuring.
    ''' </summary>
    ReadOnly Property Arc1 As String
        Get
            Select Case MyLanguage
                Case "plk"
                    Return "Arc1"
                Case "deu", "del", "dea", "des"
                    Return "Arc1"
                Case "fra"
                    Return "Arc1"
                Case "frs"
                    Return "Arc1"
                Case "esm", "esn"
                    Return "Arc1"
                Case "ita", "its"
                    Return "Arc1"

                Case Else 'eng
                    Return "Arc1"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the current user's regional language abbreviation and reduces it to a lowercase
    ''' three-letter code like the Case labels above. Worked case: a stored "DEU" becomes "deu". An
    ''' empty or absent value yields "enu", which falls to the Case Else branches.
    ''' </summary>
    Private Function GetLanguage() As String
        Dim keyPerformaceData = Registry.PerformanceData
        Dim keyClassesRoot = Registry.ClassesRoot
        Dim key As String

        ' OpenSubKey with only a name opens the key read-only. It is closed right after the single
        ' read, so the handle does not outlive this call.
        Dim KeySubPanel As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\International")
        key = CStr(KeySubPanel.GetValue("sLanguage"))
        KeySubPanel.Close()

        ' CStr of an absent value gives Nothing, and Nothing compares equal to "" in Visual Basic,
        ' so both cases take this branch.
        If key = "" Then
            GetLanguage = "enu"
        Else
            ' Values of one or two characters skip this step and are returned as stored, without
            ' lowercasing. Longer values are cut to three characters, so "ENGLISH" would give
            ' "eng".
            If Len(key) > 2 Then
                key = LCase(Left(key, 3))
            End If
            GetLanguage = key
        End If
    End Function

    ''' <summary>
    ''' Selects between older and newer feature names. Debug builds return 24, which sends every
    ''' revision test in BaseRevolve and BaseExtrude to its last branch.
    ''' </summary>
    Private ReadOnly Property swRevisionNumber As Int16
        Get
#If DEBUG Then
            Return 24
#End If
        End Get
    End Property

    ''' <summary>
    ''' Read by every name property. It is fixed at "eng", so only Case Else branches are reached
    ''' until it returns another code, such as GetLanguage's result.
    ''' </summary>
    Private ReadOnly Property MyLanguage As String
        Get
            Return "eng"

        End Get
    End Property
    ''' <summary>
    ''' Expects DateInRegCode as two characters, a separator, two characters, a separator and a
    ''' four-character year. The cases pick fields by position: Left 2 is the first field, Mid from
    ''' 4 for 2 is the second, and Right 4 is the year. The method detects the local short-date
    ''' layout, then joins the three fields in that layout's order with its separator. Detection
    ''' runs on every call, so a change to regional settings applies on the next call.
    ''' </summary>
    Public Function ConvertDate(ByVal DateInRegCode As String) As String
        Dim TestDate As String
        Dim DateFormat As Integer
        Dim Temp As String

        ' Format with "d" renders the test date in the current culture's short-date pattern.
        ' Because its month and day differ, the output shows which field comes first and how the
        ' year is written.
        TestDate = Format(#8/2/1994#, "d") ' not Feb. 8 !!!

        ' get how date is displayed by the control panel (should store flag to check if changed in settings everytime called)
        If TestDate = "02.08.94" Then DateFormat = 2
        ' Each test compares against one known rendering and sets a layout code. The strings are
        ' distinct, so at most one matches. If none matches, DateFormat stays 0 and Case Else
        ' runs. Several renderings share one code, such as 3.
        If TestDate = "02/08/94" Then DateFormat = 3
        If TestDate = "02-08-94" Then DateFormat = 3
        If TestDate = "2/08/94" Then DateFormat = 3
        If TestDate = "08/02/94" Then DateFormat = 9
        If TestDate = "02/08/1994" Then DateFormat = 3
        If TestDate = "02.08.1994" Then DateFormat = 21
        If TestDate = "02-08-1994" Then DateFormat = 7
        If TestDate = "2/08/1994" Then DateFormat = 3
        If TestDate = "2/8/94" Then DateFormat = 3
        If TestDate = "2-8-94" Then DateFormat = 6
        If TestDate = "2/8/1994" Then DateFormat = 4
        If TestDate = "2.8.1994" Then DateFormat = 4
        If TestDate = "2-8-1994" Then DateFormat = 4
        If TestDate = "94-08-02" Then DateFormat = 7
        If TestDate = "94/08/02" Then DateFormat = 11
        If TestDate = "94.08.02" Then DateFormat = 17
        If TestDate = "1994.08.02." Then DateFormat = 5
        If TestDate = "1994.08.02" Then DateFormat = 20
        If TestDate = "1994-08-02" Then DateFormat = 8
        If TestDate = "1994/08/02" Then DateFormat = 16
        If TestDate = "8/2/94" Then DateFormat = 1
        If TestDate = "8/2/1994" Then DateFormat = 10
        If TestDate = "8-2-1994" Then DateFormat = 10
        If TestDate = "8.2.94" Then DateFormat = 13
        If TestDate = "08/02/1994" Then DateFormat = 9
        If TestDate = "08.02.1994" Then DateFormat = 14
        If TestDate = "08-02-1994" Then DateFormat = 15
        If TestDate = "1994/8/2" Then DateFormat = 12
        If TestDate = "1994.8.2" Then DateFormat = 18
        If TestDate = "1994-8-2" Then DateFormat = 19
        ' This rendering, with a month name, shares code 19 with the year-first dashed layout, so
        ' both give year, first field, second field joined with dashes.
        If TestDate = "02-Aug-94" Then DateFormat = 19

        ' convert the date:
        Select Case DateFormat
            ' The input already has this field order, so it is returned unchanged, separators
            ' included.
            Case 1 ' m/d/yy
                ConvertDate = DateInRegCode
            ' Swaps the first two fields and joins them with dots. Worked case: "AB-CD-EFGH" gives
            ' "CD.AB.EFGH".
            Case 2 ' dd.mm.yy
                ConvertDate = Mid(DateInRegCode, 4, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            ' Codes 3 and 6 put the second field first, then the first field, then the year,
            ' joined with slashes. For example, "AB-CD-EFGH" gives "CD/AB/EFGH".
            Case 3, 6 'm/d/yyyy (dd-mm-yyyy)
                ConvertDate = Mid(DateInRegCode, 4, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            ' Builds the same string as the branch for codes 3 and 6.
            Case 4 'dd/mm/yyyy
                ConvertDate = Mid(DateInRegCode, 4, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            ' Year-first outputs take the year from the last four characters, then the first
            ' field, then the second. Here "AB-CD-EFGH" gives "EFGH.AB.CD".
            Case 5 ' yyyy.mm.dd.
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            ' Uses the same year-first order joined with dashes: "AB-CD-EFGH" gives "EFGH-AB-CD".
            Case 7, 8 ' yyyy-mm-dd
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "-"
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "-"
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            ' Keeps the input's field order and only changes the separators to slashes.
            Case 9 ' dd/mm/yyyy
                ConvertDate = Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            ' Drops one leading zero from each of the first two fields. "05-09-YYYY" becomes
            ' "5/9/YYYY", while "12-10-YYYY" stays "12/10/YYYY".
            Case 10 ' m/d/yyyy
                ConvertDate = Left(DateInRegCode, 2)
                If Left(ConvertDate, 1) = "0" Then ConvertDate = Right(ConvertDate, 1)
                ConvertDate = ConvertDate + "/"
                Temp = Mid(DateInRegCode, 4, 2)
                ' Compares a one-character string with the number 0, so Visual Basic converts the
                ' character to a number. A leading "0" matches, and a non-digit character raises a
                ' conversion error.
                If Left$(Temp, 1) = 0 Then Temp = Right$(Temp, 1)
                ConvertDate = ConvertDate + Temp
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            ' Uses year-first order with slashes: "AB-CD-EFGH" gives "EFGH/AB/CD". Codes 12 and 16
            ' build the same string.
            Case 11 ' yyyy-dd-mm
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            Case 12 ' yyyy/mm/dd
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            ' Works like code 10 but joins with dots, again removing a leading zero from each of
            ' the first two fields.
            Case 13 ' m.d.yy
                ConvertDate = Left(DateInRegCode, 2)
                If Left$(ConvertDate, 1) = "0" Then ConvertDate = Right$(ConvertDate, 1)
                ConvertDate = ConvertDate + "."
                Temp = Mid(DateInRegCode, 4, 2)
                If Left$(Temp, 1) = 0 Then Temp = Right$(Temp, 1)
                ConvertDate = ConvertDate + Temp
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            ' Keeps the input's field order and joins with dots. Code 15 below does the same with
            ' dashes.
            Case 14 ' dd.mm.yyyy
                ConvertDate = Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            Case 15 ' dd-mm-yyyy
                ConvertDate = Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "-"
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
                ConvertDate = ConvertDate + "-"
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            Case 16 ' yyyy/mm/dd
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "/"
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            ' Puts the year, then the first field, then the second, joined with dots. Codes 18 and
            ' 20 produce the identical string.
            Case 17 ' yyyy.dd.mm
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            Case 18 ' yyyy.mm.dd
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            Case 19 ' yyyy-mm-dd
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "-"
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "-"
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            Case 20 ' yyyy.mm.dd
                ConvertDate = Right(DateInRegCode, 4)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Mid(DateInRegCode, 4, 2)
            ' Unlike code 14, swaps the first two fields before joining with dots. "AB-CD-EFGH"
            ' gives "CD.AB.EFGH", the same as code 2.
            Case 21 ' dd.mm.yyyy
                ConvertDate = Mid(DateInRegCode, 4, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Left(DateInRegCode, 2)
                ConvertDate = ConvertDate + "."
                ConvertDate = ConvertDate + Right(DateInRegCode, 4)
            ' Reached when no rendering matched and DateFormat is still 0. Returns a fixed
            ' fallback string and shows the unrecognized rendering in a modal message box, which
            ' blocks until it is dismissed.
            Case Else
                ConvertDate = "01-01-1994"
                MsgBox("Unsupported date setting. Please try a different date setting" + Chr(13) + "and report the following text to Oblavio: " + TestDate)
        End Select

    End Function

End Class
