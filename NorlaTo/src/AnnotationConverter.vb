Imports System
Imports System.ComponentModel

''' <summary>
''' Lets the property grid show an AnnotationSpur as an expandable node whose child rows edit its
''' properties.
''' </summary>
<Serializable> Public Class AnnotationConverter
    Inherits ExpandableObjectConverter

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationtype As Type) As Boolean

        ' We can only convert to a AnnotationSpur string 
        If destinationtype Is GetType(AnnotationSpur) Then
            Return True
        End If
        '// Always call the base to see if it can perform the conversion.
        Return MyBase.CanConvertTo(context, destinationtype)

    End Function

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean

        ' We can only convert from a string
        If sourceType Is GetType(String) Then
            Return True
        End If
        '// Always call the base to see if it can perform the conversion.
        Return MyBase.CanConvertFrom(context, sourceType)

    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, _
                                        ByVal value As Object, ByVal destinationtype As Type) As Object
        '// Check to see if we want to convert the AnnotationSpur object to  a string.
        If destinationtype Is GetType(System.String) AndAlso TypeOf value Is AnnotationSpur Then
            ' Every AnnotationSpur shows this same text in its value cell, whatever its settings.
            Return "Expand to edit"
        End If
        '// Always call base, in case it can do the conversion.
        Return MyBase.ConvertTo(context, culture, value, destinationtype)

    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        '// Conversion from string to AnnotationSpur.
        If TypeOf value Is String Then
            Try
                ' The text is not parsed; any string, even an empty one, yields a default
                ' AnnotationSpur.
                Dim s As String = CType(value, String)
                '// Create a AnnotationSpur based on the string passed in.
                Dim pt As New AnnotationSpur()
                Return pt
            Catch
            End Try
        End If
        ' Non-string input, or a failed construction, falls through to the base converter.
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        '// We'll show the properties and expand them.
        Return True
    End Function

    ''' <summary>
    ''' The grid's attribute filter is not passed on, so every property of the value is listed.
    ''' </summary>
    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, _
                                            ByVal Attribute() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
        '// We want to see all of the properties so return the complete list 
        '// returned from GetProperties.
        Return TypeDescriptor.GetProperties(value)
    End Function

End Class
