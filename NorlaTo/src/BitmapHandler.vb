Imports System.IO

Public Class BitmapHandler
    Implements IDisposable
    ''' <summary>
    ''' Paths of files to delete when the handler is disposed, processed from the front.
    ''' </summary>
    Private files As ArrayList

    Public Sub New()
        files = New ArrayList()
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        CleanFiles()
    End Sub

    Public Function CreateFileFromResourceBitmap(ByVal bitmapName As String) As String

        Return ""
    End Function


    Public Function CleanFiles() As Boolean
        While files.Count > 0
            Try
                Dim fileName As String = CStr(files(0))
                File.Delete(fileName)
                files.RemoveAt(0)
            Catch ex As Exception
                ' Dropping the entry even when deletion fails guarantees the loop shrinks the list
                ' each pass, so one undeletable file cannot cause an endless loop.
                files.RemoveAt(0)
            End Try
        End While
    End Function

End Class
