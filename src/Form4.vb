''' <summary>
''' A plain window: the main window shows and hides it beside the other screens.
''' </summary>
Public Class Form4
    Inherits System.Windows.Forms.Form
End Class
