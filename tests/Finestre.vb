''' <summary>The program's own default instances of its windows, as its code reaches them.</summary>
Module Finestre
    ''' <summary>
    ''' Each property returns the program's My.Forms default instance, so the tests drive the same
    ''' object that the program's code reaches; once a form is disposed, the next read gives a new
    ''' instance, which is why the Exit test keeps the main window in a variable before closing it.
    ''' </summary>
    Public ReadOnly Property MDIParent1 As MDIParent1
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.MDIParent1
        End Get
    End Property
    Public ReadOnly Property Form1 As Form1
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form1
        End Get
    End Property
    Public ReadOnly Property Form5 As Form5
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form5
        End Get
    End Property
    Public ReadOnly Property Form6 As Form6
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form6
        End Get
    End Property
    Public ReadOnly Property Form8 As Form8
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form8
        End Get
    End Property
    Public ReadOnly Property Form9 As Form9
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form9
        End Get
    End Property
    Public ReadOnly Property Form11 As Form11
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form11
        End Get
    End Property
    Public ReadOnly Property Form13 As Form13
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form13
        End Get
    End Property
    Public ReadOnly Property grafici As grafici
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.grafici
        End Get
    End Property
    Public ReadOnly Property AboutBox1 As AboutBox1
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.AboutBox1
        End Get
    End Property
End Module
