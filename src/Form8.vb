''' <summary>
''' The start dialog: a new or an existing assessment file, the guide, the checklist, or the end of
''' the program. Choosing a file sets nomefera and apertura (0 new, 1 opened) and closes the dialog.
''' </summary>
Public Class Form8

    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = generale(46)
        Button1.Text = generale(47)
        Button2.Text = generale(48)
        Button3.Text = generale(49)
        Button4.Text = generale(50)
        Button5.Text = generale(78)
        Me.Width = Button4.Left + 250
        Me.Height = Button4.Top + 200
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim opf As New SaveFileDialog
        opf.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        opf.Filter = "File di Eragd (*.egd)|*.egd|Tutti i file (*.*)|*.*"
        If opf.ShowDialog(Me) = DialogResult.OK Then
            nomefera = opf.FileName
            apertura = 0
            ' As with File > New, the template replaces a file the user chose to overwrite.
            IO.File.Copy(Application.StartupPath + "\db1.mdb", nomefera, True)
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim ofd As New OpenFileDialog()
        ofd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ofd.Filter = "File di testo (*.egd)|*.egd|Tutti i file (*.*)|*.*"
        If ofd.ShowDialog(Me) = DialogResult.OK Then
            nomefera = ofd.FileName
            apertura = 1
            MDIParent1.caricad()
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        MDIParent1.GuidaToolStripMenuItem.PerformClick()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        MDIParent1.ChecklistToolStripMenuItem.PerformClick()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        End
    End Sub
End Class
