''' <summary>
''' Form class with no members or event handlers in this declaration.
''' </summary>
Public Class Form10

End Class
