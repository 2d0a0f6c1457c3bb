' Attribute for classes carrying a description, a title and a load-at-startup flag.
Imports System

<AttributeUsage(System.AttributeTargets.Class)> Friend Class SwAddinAttribute
    Inherits Attribute
    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False

    Public Sub bm()

    End Sub
End Class
