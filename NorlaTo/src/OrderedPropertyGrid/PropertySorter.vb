Imports System.Collections
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Namespace OrderedPropertyGrid
    ''' <summary>
    ''' Gives property grids a fixed display order taken from PropertyOrderAttribute.
    ''' </summary>
    Public Class PropertySorter
        Inherits ExpandableObjectConverter
        ''' <summary>
        ''' Not read or written by GetProperties; an instance's sort order does not depend on it.
        ''' </summary>
        Public m_SortVersion As Short
        ' Override GetPropertiesSupported and GetProperties methods. 
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            ' Returning True lets the property grid expand a value of this type and call
            ' GetProperties for its child rows.
            Return True
        End Function

        ''' <summary>
        ''' Takes the value's descriptors, filtered by the given attributes, and turns each into a
        ''' name/order pair. It sorts those pairs, then passes the sorted names to
        ''' PropertyDescriptorCollection.Sort so the grid shows the rows in that order.
        ''' </summary>
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As Attribute) As PropertyDescriptorCollection
            Dim pdc As PropertyDescriptorCollection
            pdc = TypeDescriptor.GetProperties(value, attributes)
            Dim orderPairs As New ArrayList
            Dim prop As PropertyDescriptor
            For Each prop In pdc
                ' Looking up the attribute by type yields Nothing for a property that does not
                ' carry PropertyOrderAttribute.
                Dim attr As Attribute = prop.Attributes(GetType(PropertyOrderAttribute))
                If Not attr Is Nothing Then
                    Dim poAttr As PropertyOrderAttribute = attr
                    orderPairs.Add(New PropertyOrderPair(prop.Name, poAttr.Order))
                Else
                    ' Properties without the attribute get order 0. They sort before any positive
                    ' order and alphabetically among themselves.
                    orderPairs.Add(New PropertyOrderPair(prop.Name, 0))
                End If
            Next
            ' ArrayList.Sort calls PropertyOrderPair.CompareTo. Example: Speed order 2, Axis
            ' unmarked (0) and Bore order 1 sort as Axis, Bore, Speed. Equal orders fall back to
            ' names.
            orderPairs.Sort()
            Dim names As New ArrayList
            Dim pair As PropertyOrderPair
            For Each pair In orderPairs
                names.Add(pair.Name)
            Next
            ' Returns a new collection sorted by the given name order.
            Return pdc.Sort(CType(names.ToArray(GetType(String)), String()))
        End Function 'GetProperties
    End Class

    ''' <summary>
    ''' Limited to properties. A negative Order sorts ahead of every unmarked property, which sits
    ''' at 0.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public Class PropertyOrderAttribute
        Inherits Attribute
        Private _order As Integer
        Public Sub New(ByVal order As Integer)
            _order = order
        End Sub
        Public ReadOnly Property Order() As Integer
            Get
                Return _order
            End Get
        End Property
    End Class

    Public Class PropertyOrderPair
        Implements IComparable
        Private _order As Integer
        Private _name As String
        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property
        Public Sub New(ByVal name As String, ByVal order As Integer)
            _order = order
            _name = name
        End Sub

        ''' <summary>
        ''' Sorts ascending by order, with ties broken by String.Compare on the name. A
        ''' non-PropertyOrderPair argument throws InvalidCastException.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            Dim other As Integer = CType(obj, PropertyOrderPair)._order
            ' Example: this pair at order 1 against one at order 3 returns -1, so this pair comes
            ' first.
            If other = _order Then
                Dim otherName As String = CType(obj, PropertyOrderPair)._name
                Return String.Compare(_name, otherName)
            ElseIf other > _order Then
                Return -1
            End If
            Return 1
        End Function 'CompareTo 
    End Class
End Namespace
