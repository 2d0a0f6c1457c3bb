''' <summary>
''' Drop-down list of the DIN tolerance series for Series_Tolerance: "none" or 21 to 30.
''' </summary>
Public Class DINToleranceSeriesClass
    Inherits System.ComponentModel.StringConverter

    ''' <summary>
    ''' Returning True tells the property grid to offer the list from GetStandardValues as a
    ''' drop-down.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Return New StandardValuesCollection(New String() {"none", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
    End Function

    ''' <summary>
    ''' True makes the list exclusive, so the grid shows the drop-down without an editable text box
    ''' and the user picks one of the eleven strings.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class
