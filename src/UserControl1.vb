''' <summary>
''' Declares a user control class that has no members.
''' </summary>
Public Class UserControl1

End Class
