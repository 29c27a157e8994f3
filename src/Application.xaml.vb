''' <summary>
''' Declares the application class with no members of its own here.
''' </summary>
Public Class Application

End Class
