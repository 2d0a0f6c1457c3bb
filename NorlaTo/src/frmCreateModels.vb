''' <summary>
''' Progress window shown while a CAD model is created; CreatePartInCad writes each step to txtMessage.
''' </summary>
Public Class frmCreateModels

End Class
