' Stand-in for the shell's "open" that the program asks of Process for its PDF files. Debian's
' Mono 6.8 opens a document by running it (a PDF fails with "Access denied") and never hands it on
' to the desktop, so here the file goes to xdg-open, which opens it in the viewer set for PDF.
Namespace Global.System.Diagnostics
    Friend Class Process
        Public ReadOnly Property StartInfo As New ProcessStartInfo

        Public Sub Start()
            Shell("xdg-open """ & StartInfo.FileName.Replace("\", "/") & """")
        End Sub
    End Class
End Namespace
