''' <summary>
''' Pairs a property name with an object value so that both can be pushed and popped together as one
''' entry on a history stack.
''' </summary>
Public Class PropertyValue
  Private m_PropName As String
  Private m_PropVal As Object
  Private mBeingUndone As Boolean

  Public Property PropertyName As String
    Get
      Return m_PropName
    End Get
    Set(value As String)
      m_PropName = value
    End Set
  End Property

  Public Property Value As Object
    Get
      Return m_PropVal
    End Get
    Set(value As Object)
      m_PropVal = value
    End Set
  End Property

End Class
