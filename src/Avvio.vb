''' <summary>
''' Starts the program by running the message loop on the main MDI window.
''' </summary>
Module Avvio
    Sub Main()
        Application.Run(MDIParent1)
    End Sub
End Module
