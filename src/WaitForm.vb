''' <summary>
''' Form class with no members of its own declared here.
''' </summary>
Public Class WaitForm

End Class
