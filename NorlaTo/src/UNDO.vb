Public Class UnDo
    Dim redoStack As New Collection
    Dim undoStack As New Collection
    Dim objParent As Object

    Public ReadOnly Property CanUndo As Boolean
        Get
            ' True once Store has added at least one value to undoStack.
            If undoStack.Count > 0 Then Return True Else Return False
        End Get
    End Property

    ''' <summary>
    ''' Appends only the value, in call order, to undoStack; propName is not kept.
    ''' </summary>
    Public Sub Store(propName As String, propVal As Object)
        Dim o = propVal
        undoStack.Add(o)
    End Sub

    Public Sub Undo()


    End Sub

End Class
