''' <summary>
''' Declares the main window class with no members of its own here.
''' </summary>
Public Class MainWindow


End Class
