' Keeps a serializable record of one saved assembly: its full file path, a component string array,
' and two flags left out of serialization. The folder and bare name are derived by scanning the
' stored path backward for the last backslash. A three-state planetary flag answers IsPlanetary,
' and ResetPlanetSearch puts it back to unknown.
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions

#Region "Design / Possible changes default settings"

<Serializable()> Public Class Assembly

#Region "Design / Possible changes default settings"

Private m_strAssyName As String = "Not Saved"
Private m_strComponent(1) As String
<NonSerialized()> Private m_IsDirty As Boolean = True
''' <summary>
''' Holds -1 for unknown, 0 for not planetary, 1 for planetary. Formatter deserialization skips
''' field initializers, so a loaded object reads 0 here and False in m_IsDirty.
''' </summary>
<NonSerialized()> Private m_intIsPlanetary As Int16 = -1

#End Region

<System.ComponentModel.Browsable(False)> Public ReadOnly Property strAssyPath() As String
    Get

        If Len(m_strAssyName) <= 5 Then Return ""
        Dim intCount As Integer
        For intCount = Len(m_strAssyName) To 1 Step -1
            If Mid(m_strAssyName, intCount, 1) = "\" Then
                ' The folder keeps its trailing backslash, so "C:\a\b.asm" gives "C:\a\".
                Return Left(m_strAssyName, intCount)
            End If
        Next

        Return ""

    End Get
End Property

<System.ComponentModel.Browsable(False)>
Public Property strFullName() As String
    Get
        Return m_strAssyName
    End Get
    Set(ByVal Value As String)
        ' A trailing bracketed suffix is dropped, so "C:\x.asm [edited]" is stored as "C:\x.asm".
        m_strAssyName = System.Text.RegularExpressions.Regex.Replace(Value, " \[.*\]$", "")
    End Set
End Property

Public ReadOnly Property SimpleName() As String
    Get
        If Len(m_strAssyName) <= 5 Then Return ""
        Dim intCount As Integer
        For intCount = Len(m_strAssyName) To 1 Step -1
            If Mid(m_strAssyName, intCount, 1) = "\" Then
                ' The last four characters are cut, so "C:\a\b.asm" yields "b".
                Return Mid(m_strAssyName, intCount + 1, Len(m_strAssyName) - intCount - 4)
            End If
        Next
        ' With no backslash, the whole string is returned, extension included.
        Return m_strAssyName
    End Get
End Property

<System.ComponentModel.Browsable(False)>
Public Property strComponents() As String()
    Get
        Return m_strComponent
    End Get
    Set(ByVal value() As String)
        m_strComponent = value
    End Set
End Property

<System.ComponentModel.Browsable(False)>
Public Property IsDirty() As Boolean
    Get
        Return m_IsDirty
    End Get
    Set(ByVal Value As Boolean)
        m_IsDirty = Value
    End Set
End Property

<System.ComponentModel.Browsable(False)>
Public ReadOnly Property IsPlanetary(ByVal objCurrent As Object) As Boolean
    Get
        If m_intIsPlanetary = -1 Then Return False '-1 means Unknown Does not matter for this search
        If m_intIsPlanetary = 0 Then Return False '0 is does not qualify
        If m_intIsPlanetary = 1 Then Return True '1 qualifies as planetary
        Return False
    End Get
End Property

Public Sub ResetPlanetSearch()
    m_intIsPlanetary = -1
End Sub

End Class
#End Region
