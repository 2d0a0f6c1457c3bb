' Stand-in for the Excel spreadsheet host (no Excel here): the application object frmSizing.DataFile.vb makes
' with CreateObject("Excel.Application") for the sizing data sheet. It takes the workbooks, sheets,
' values, formats and borders the program writes and refuses a sheet while no workbook is open and a bad
' range address, as the host does; it keeps no cell contents. (Namespace ExcelStandIn, not Excel:
' frmYourGear.MouseDrag.vb holds an Imports alias named Excel.)
Imports System.Runtime.InteropServices

Namespace ExcelStandIn

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks
        Public Property Selection As Range

        ''' <summary>The active workbook's sheets; like the host, this fails while no workbook is open.</summary>
        Public ReadOnly Property Sheets As Sheets
            Get
                If Workbooks.Count = 0 Then Throw New COMException("No workbook is open.")
                Return Workbooks(Workbooks.Count).Sheets
            End Get
        End Property

        Public Function Range(strAddress As String) As Range
            Return New Range(Me, strAddress)
        End Function

        Public Function Columns(strAddress As String) As Range
            Return New Range(Me, strAddress)
        End Function
    End Class

    Public Class Workbooks
        Inherits List(Of Workbook)

        Public Overloads Function Add() As Workbook
            Dim wb As New Workbook
            MyBase.Add(wb)
            Return wb
        End Function

        ''' <summary>1-based, as the host counts.</summary>
        Default Public Overloads ReadOnly Property Item(intIndex As Integer) As Workbook
            Get
                Return MyBase.Item(intIndex - 1)
            End Get
        End Property
    End Class

    Public Class Workbook
        Public ReadOnly Property Sheets As New Sheets

        Public Sub New()
            Sheets.Add()
        End Sub
    End Class

    Public Class Sheets
        Inherits List(Of Worksheet)

        Public Overloads Function Add() As Worksheet
            Dim ws As New Worksheet
            MyBase.Add(ws)
            Return ws
        End Function
    End Class

    Public Class Worksheet
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object
        Public Property ColorIndex As Object
    End Class

    Public Class Font
        Public Property FontStyle As String
    End Class

    ''' <summary>A block of cells by address: "A1", "a2:d15" or whole columns "A:B".</summary>
    Public Class Range
        Private ReadOnly m_App As Application

        Friend Sub New(app As Application, strAddress As String)
            m_App = app
            Dim intRow, intCol As Integer
            For Each strCell In strAddress.ToUpperInvariant().Split(":"c)
                ParseCell(strCell, intRow, intCol)
            Next
        End Sub

        Private Shared Sub ParseCell(s As String, ByRef intRow As Integer, ByRef intCol As Integer)
            intCol = 0
            Dim i As Integer = 0
            While i < s.Length AndAlso Char.IsLetter(s(i))
                intCol = intCol * 26 + (AscW(s(i)) - AscW("A"c) + 1)
                i += 1
            End While
            If i = 0 OrElse Not Integer.TryParse(s.Substring(i).TrimStart("$"c), intRow) Then
                If i = 0 OrElse i < s.Length Then Throw New COMException("Bad range address """ & s & """.")
                intRow = 0
            End If
        End Sub

        Public Sub [Select]()
            m_App.Selection = Me
        End Sub

        Public Property Value As Object
        Public Property NumberFormat As Object
        Public Property HorizontalAlignment As Object
        Public ReadOnly Property Font As New Font
        Public Property ColumnWidth As Object

        Public Function Borders(intIndex As Integer) As Border
            Return New Border
        End Function

        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub AutoFit()
        End Sub
    End Class

End Namespace
