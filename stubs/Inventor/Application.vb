' Stand-in for the Inventor CAD host (no Inventor here): the application object CreateObject("Inventor.Application")
' gives, its documents, iProperties and view. It keeps what NorlaTo creates so a job's result can be read back.
Option Strict Off
Imports System.Runtime.InteropServices

Namespace Inventor

    <ComVisible(True), ProgId("Inventor.Application")>
    Public Class Application
        Private ReadOnly m_Documents As Documents
        Private ReadOnly m_TG As New TransientGeometry
        Private ReadOnly m_TO As New TransientObjects
        Private ReadOnly m_View As New View
        Private ReadOnly m_Version As New SoftwareVersion

        Public Sub New()
            m_Documents = New Documents(Me)
        End Sub
        Public ReadOnly Property Documents As Documents
            Get
                Return m_Documents
            End Get
        End Property
        Public Property ActiveDocument As Document
        ''' <summary>The object being edited (a PlanarSketch while a sketch is open for editing).</summary>
        Public Property ActiveEditObject As Object
        Public ReadOnly Property TransientGeometry As TransientGeometry
            Get
                Return m_TG
            End Get
        End Property
        Public ReadOnly Property TransientObjects As TransientObjects
            Get
                Return m_TO
            End Get
        End Property
        Public ReadOnly Property ActiveView As View
            Get
                Return m_View
            End Get
        End Property
        Public Property Visible As Boolean
        Public ReadOnly Property SoftwareVersion As SoftwareVersion
            Get
                Return m_Version
            End Get
        End Property
    End Class

    ''' <summary>The stand-in's version: its own assembly version.</summary>
    Public Class SoftwareVersion
        Public ReadOnly Property Major As Integer
            Get
                Return GetType(SoftwareVersion).Assembly.GetName().Version.Major
            End Get
        End Property
    End Class

    Public Class View
        Private ReadOnly m_Camera As New Camera
        Public ReadOnly Property Camera As Camera
            Get
                Return m_Camera
            End Get
        End Property
        Public Property DisplayMode As DisplayModeEnum
        ''' <summary>
        ''' Empty here, whereas in Inventor Fit zooms the view so that the whole model is visible.
        ''' </summary>
        Public Sub Fit(Optional Transition As Boolean = True)
        End Sub
        Public Sub Update()
        End Sub
    End Class

    Public Class Camera
        Public Property ViewOrientationType As ViewOrientationTypeEnum
        ''' <summary>
        ''' Empty here, whereas in Inventor Apply pushes the camera's changed settings, such as
        ''' ViewOrientationType, onto the view.
        ''' </summary>
        Public Sub Apply()
        End Sub
    End Class

    Public Class Documents
        Implements IEnumerable
        Private ReadOnly m_App As Application
        Private ReadOnly m_Items As New List(Of Document)
        Friend Sub New(app As Application)
            m_App = app
        End Sub
        ''' <summary>Opens a new part or assembly document from the template; it becomes the active document.</summary>
        Public Function Add(DocumentType As DocumentTypeEnum, Optional TemplateFileName As String = "", Optional CreateVisible As Boolean = True) As Document
            Dim d As Document
            Select Case DocumentType
                Case DocumentTypeEnum.kPartDocumentObject
                    d = New PartDocument(m_App)
                Case DocumentTypeEnum.kAssemblyDocumentObject
                    d = New AssemblyDocument(m_App)
                Case Else
                    ' Inventor's Documents.Add also creates drawing and presentation documents,
                    ' but this stub throws ArgumentException for any type other than part and
                    ' assembly.
                    Throw New ArgumentException("document type")
            End Select
            d.Template = TemplateFileName
            m_Items.Add(d)
            m_App.ActiveDocument = d
            Return d
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As Document
            Get
                Return m_Items(Index - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public MustInherit Class Document
        Protected ReadOnly m_App As Application
        Private ReadOnly m_PropertySets As New PropertySets
        Private ReadOnly m_Units As New UnitsOfMeasure
        Friend Template As String
        Friend Sub New(app As Application)
            m_App = app
        End Sub
        Public MustOverride ReadOnly Property DocumentType As DocumentTypeEnum
        Public ReadOnly Property PropertySets As PropertySets
            Get
                Return m_PropertySets
            End Get
        End Property
        Public ReadOnly Property UnitsOfMeasure As UnitsOfMeasure
            Get
                Return m_Units
            End Get
        End Property
        ''' <summary>Recomputes the document after changes (the stand-in keeps no solid, so nothing to do).</summary>
        Public Sub Update()
        End Sub
        ''' <summary>
        ''' Only an empty name is refused and no file is written, whereas Inventor saves the
        ''' document, or a copy when SaveCopyAs is True, to FileName.
        ''' </summary>
        Public Sub SaveAs(FileName As String, SaveCopyAs As Boolean)
            If String.IsNullOrEmpty(FileName) Then Throw New ArgumentException("file name")
        End Sub
    End Class

    Public Class PartDocument
        Inherits Document
        Private ReadOnly m_Def As PartComponentDefinition
        Friend Sub New(app As Application)
            MyBase.New(app)
            m_Def = New PartComponentDefinition(app)
        End Sub
        Public Overrides ReadOnly Property DocumentType As DocumentTypeEnum
            Get
                Return DocumentTypeEnum.kPartDocumentObject
            End Get
        End Property
        Public ReadOnly Property ComponentDefinition As PartComponentDefinition
            Get
                Return m_Def
            End Get
        End Property
        ''' <summary>The object activated for editing inside this part (a sketch while one is edited).</summary>
        Public Property ActivatedObject As Object
    End Class

    Public Class AssemblyDocument
        Inherits Document
        Private ReadOnly m_Def As New AssemblyComponentDefinition
        Friend Sub New(app As Application)
            MyBase.New(app)
        End Sub
        Public Overrides ReadOnly Property DocumentType As DocumentTypeEnum
            Get
                Return DocumentTypeEnum.kAssemblyDocumentObject
            End Get
        End Property
        Public ReadOnly Property ComponentDefinition As AssemblyComponentDefinition
            Get
                Return m_Def
            End Get
        End Property
    End Class

    Public Class UnitsOfMeasure
        ''' <summary>
        ''' Centimetres and three decimals are fixed starting values here, whereas in Inventor a
        ''' document's length units and precision come from its template.
        ''' </summary>
        Public Property LengthUnits As UnitsTypeEnum = UnitsTypeEnum.kCentimeterLengthUnits
        Public Property LengthDisplayPrecision As Integer = 3
    End Class

    ''' <summary>A document's property sets; the custom (user-defined) set is there from the start.</summary>
    Public Class PropertySets
        Implements IEnumerable
        Private ReadOnly m_Sets As New List(Of PropertySet)
        Friend Sub New()
            ' Only the user-defined set exists here, whereas Inventor documents also carry the
            ' summary and design tracking property sets, so looking those up by name throws here
            ' but succeeds in Inventor.
            m_Sets.Add(New PropertySet("{D5CDD505-2E9C-101B-9397-08002B2CF9AE}", "User Defined Properties"))
        End Sub
        ''' <summary>By index, set name or internal name; throws when there is none.</summary>
        Default Public ReadOnly Property Item(Index As Object) As PropertySet
            Get
                If TypeOf Index Is String Then
                    For Each s As PropertySet In m_Sets
                        If s.InternalName = CStr(Index) OrElse s.Name = CStr(Index) Then Return s
                    Next
                    Throw New ArgumentException("No property set " & CStr(Index))
                End If
                Return m_Sets(CInt(Index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Sets.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Sets.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class PropertySet
        Implements IEnumerable
        Private ReadOnly m_Props As New List(Of [Property])
        Friend Sub New(internalName As String, name As String)
            Me.InternalName = internalName : Me.Name = name
        End Sub
        Friend ReadOnly InternalName As String
        Friend ReadOnly Name As String
        ''' <summary>Adds a property; throws when the name is already there.</summary>
        Public Function Add(PropValue As Object, Optional Name As Object = Nothing, Optional PropId As Object = Nothing) As [Property]
            Dim n As String = CStr(Name)
            For Each p As [Property] In m_Props
                If String.Equals(p.Name, n, StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("The property " & n & " already exists.")
            Next
            Dim np As New [Property](n, PropValue)
            m_Props.Add(np)
            Return np
        End Function
        ''' <summary>By index or name; throws when the name is missing.</summary>
        Default Public ReadOnly Property Item(Index As Object) As [Property]
            Get
                If TypeOf Index Is String Then
                    For Each p As [Property] In m_Props
                        If String.Equals(p.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return p
                    Next
                    Throw New ArgumentException("No property " & CStr(Index))
                End If
                Return m_Props(CInt(Index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Props.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Props.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class [Property]
        Friend Sub New(name As String, value As Object)
            Me.Name = name : Me.Value = value
        End Sub
        Public ReadOnly Property Name As String
        Public Property Value As Object
    End Class

End Namespace
