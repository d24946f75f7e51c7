''' <summary>
''' Declares the form class; no members are added in this declaration.
''' </summary>
Public Class Form1

End Class
