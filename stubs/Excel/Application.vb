' Stand-in for the Excel spreadsheet host (no Excel here): the application object frmSizing.5.vb makes
' with CreateObject("Excel.Application") for the sizing data sheet. It keeps the workbooks, sheets and
' cells written to it (values as given, number format, font style, alignment, borders, column widths),
' so a sheet's content can be read back. Running lists the instances started, newest last. (Namespace
' ExcelStandIn, not Excel: frmYourGear.5.vb holds an Imports alias named Excel.)
Imports System.Runtime.InteropServices

Namespace ExcelStandIn

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Public Shared ReadOnly Running As New List(Of Application)

        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks
        Public Property Selection As Range

        Public Sub New()
            Running.Add(Me)
        End Sub

        ''' <summary>The active workbook's sheets; like the host, this fails while no workbook is open.</summary>
        Public ReadOnly Property Sheets As Sheets
            Get
                If Workbooks.Count = 0 Then Throw New COMException("No workbook is open.")
                Return Workbooks(Workbooks.Count).Sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Sheets.Active
            End Get
        End Property

        Public Function Range(strAddress As String) As Range
            Return New Range(Me, ActiveSheet, strAddress)
        End Function

        Public Function Columns(strAddress As String) As Range
            Return New Range(Me, ActiveSheet, strAddress)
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
        Public Property Active As Worksheet

        ''' <summary>A new sheet goes before the active one and becomes active.</summary>
        Public Overloads Function Add() As Worksheet
            Dim ws As New Worksheet With {.Name = "Sheet" & (Count + 1)}
            Insert(If(Active Is Nothing, 0, IndexOf(Active)), ws)
            Active = ws
            Return ws
        End Function
    End Class

    Public Class Cell
        Public Value As Object
        Public NumberFormat As Object = "General"
        Public FontStyle As String = "Regular"
        Public HorizontalAlignment As Object
    End Class

    Public Class Worksheet
        Public Property Name As String
        ''' <summary>Cells written, keyed by (row, column), both 1-based.</summary>
        Public ReadOnly Cells As New Dictionary(Of Tuple(Of Integer, Integer), Cell)
        Public ReadOnly ColumnWidths As New Dictionary(Of Integer, Double)
        ''' <summary>Borders set, keyed by range address and edge index.</summary>
        Public ReadOnly Borders As New Dictionary(Of String, Border)

        Public Function Cell(intRow As Integer, intColumn As Integer) As Cell
            Dim key = Tuple.Create(intRow, intColumn)
            If Not Cells.ContainsKey(key) Then Cells(key) = New Cell
            Return Cells(key)
        End Function
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object
        Public Property ColorIndex As Object
    End Class

    Public Class Font
        Private ReadOnly m_Range As Range
        Friend Sub New(r As Range)
            m_Range = r
        End Sub
        Public Property FontStyle As String
            Get
                Return m_Range.FirstCell.FontStyle
            End Get
            Set(value As String)
                For Each c In m_Range.EachCell() : c.FontStyle = value : Next
            End Set
        End Property
    End Class

    ''' <summary>A block of cells by address: "A1", "a2:d15" or whole columns "A:B".</summary>
    Public Class Range
        Private ReadOnly m_App As Application
        Private ReadOnly m_Sheet As Worksheet
        Private ReadOnly m_strAddress As String
        Private ReadOnly m_intRow1, m_intCol1, m_intRow2, m_intCol2 As Integer
        Private ReadOnly m_blnWholeColumns As Boolean

        Friend Sub New(app As Application, sheet As Worksheet, strAddress As String)
            m_App = app
            m_Sheet = sheet
            m_strAddress = strAddress.ToUpperInvariant()
            Dim parts = m_strAddress.Split(":"c)
            ParseCell(parts(0), m_intRow1, m_intCol1)
            ParseCell(parts(parts.Length - 1), m_intRow2, m_intCol2)
            m_blnWholeColumns = (m_intRow1 = 0)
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

        Friend Iterator Function EachCell() As IEnumerable(Of Cell)
            For r = m_intRow1 To m_intRow2
                For c = m_intCol1 To m_intCol2
                    Yield m_Sheet.Cell(r, c)
                Next
            Next
        End Function

        Friend ReadOnly Property FirstCell As Cell
            Get
                Return m_Sheet.Cell(m_intRow1, m_intCol1)
            End Get
        End Property

        Public Sub [Select]()
            m_App.Selection = Me
        End Sub

        ''' <summary>A 2-D array fills the block from its top left (what does not fit is left out); a
        ''' single value fills every cell. Read back: one cell's value, or a 1-based 2-D array.</summary>
        Public Property Value As Object
            Get
                If m_intRow1 = m_intRow2 AndAlso m_intCol1 = m_intCol2 Then Return FirstCell.Value
                Dim arr = Array.CreateInstance(GetType(Object), New Integer() {m_intRow2 - m_intRow1 + 1, m_intCol2 - m_intCol1 + 1}, New Integer() {1, 1})
                For r = m_intRow1 To m_intRow2
                    For c = m_intCol1 To m_intCol2
                        arr.SetValue(m_Sheet.Cell(r, c).Value, r - m_intRow1 + 1, c - m_intCol1 + 1)
                    Next
                Next
                Return arr
            End Get
            Set(v As Object)
                Dim arr = TryCast(v, Array)
                If arr IsNot Nothing AndAlso arr.Rank = 2 Then
                    For i = 0 To Math.Min(arr.GetLength(0), m_intRow2 - m_intRow1 + 1) - 1
                        For j = 0 To Math.Min(arr.GetLength(1), m_intCol2 - m_intCol1 + 1) - 1
                            m_Sheet.Cell(m_intRow1 + i, m_intCol1 + j).Value = arr.GetValue(arr.GetLowerBound(0) + i, arr.GetLowerBound(1) + j)
                        Next
                    Next
                Else
                    For Each c In EachCell() : c.Value = v : Next
                End If
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return FirstCell.NumberFormat
            End Get
            Set(v As Object)
                For Each c In EachCell() : c.NumberFormat = v : Next
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return FirstCell.HorizontalAlignment
            End Get
            Set(v As Object)
                For Each c In EachCell() : c.HorizontalAlignment = v : Next
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public Function Borders(intIndex As Integer) As Border
            Dim key = m_strAddress & "|" & intIndex
            If Not m_Sheet.Borders.ContainsKey(key) Then m_Sheet.Borders(key) = New Border
            Return m_Sheet.Borders(key)
        End Function

        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        Public Property ColumnWidth As Object
            Get
                Dim w As Double = 8.43
                m_Sheet.ColumnWidths.TryGetValue(m_intCol1, w)
                Return w
            End Get
            Set(v As Object)
                For c = m_intCol1 To m_intCol2
                    m_Sheet.ColumnWidths(c) = CDbl(v)
                Next
            End Set
        End Property

        ''' <summary>Each column becomes as wide as its longest text in this block.</summary>
        Public Sub AutoFit()
            For c = m_intCol1 To m_intCol2
                Dim w As Double = 0
                For r = m_intRow1 To m_intRow2
                    Dim v = m_Sheet.Cell(r, c).Value
                    If v IsNot Nothing Then w = Math.Max(w, v.ToString().Length)
                Next
                m_Sheet.ColumnWidths(c) = w
            Next
        End Sub
    End Class

End Namespace
