''' <summary>
''' Undo entries are PropertyValue objects on a LIFO stack, so the most recent change is undone
''' first.
''' </summary>
Public Class ModificationHistory
  Private m_redoStack As New Stack
  Private m_undoStack As New Stack
  Private m_objParent As Object
  Private mBeingUndone As Boolean

  Public Property objParent() As Object
    Get
      Return m_objParent
    End Get
    ' you need to keep a reference to the object. If you do not, when you try and modify it, you will modify a copy
    Set(ByVal value As Object)
      m_objParent = value
    End Set
  End Property

  Public ReadOnly Property CanUndo() As Boolean
    Get
      If m_undoStack.Count > 0 Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property CanRedo() As Boolean
    Get
      If m_redoStack.Count > 0 Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Public Sub Store(ByVal strPropname As String, ByVal propVal As Object)
    Dim ThePropertyVal As New PropertyValue
    ThePropertyVal.PropertyName = strPropname
    ThePropertyVal.value = propVal
    m_undoStack.Push(ThePropertyVal)
  End Sub

  Public Sub AddHistory(ByVal strPropname As String, ByVal propVal As Object)
    ' Records only while mBeingUndone is False. Otherwise the call does nothing.
    If mBeingUndone = False Then Store(strPropname, propVal)
  End Sub

  Public Sub Undo()

    ' The guard keeps Pop off an empty stack, which would throw InvalidOperationException.
    If Me.CanUndo = True Then
      ' Only Store pushes, so the popped item is always a PropertyValue.
      Dim propVal As PropertyValue = m_undoStack.Pop
      Dim propInfo As Type
      ' objParent must be set first, or this throws NullReferenceException.
      propInfo = Me.objParent.GetType

    End If
  End Sub

End Class
