''' <summary>
''' Declares the frmUserID class with an empty body, adding no members.
''' </summary>
Public Class frmUserID

End Class
