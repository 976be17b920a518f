' Lets the user choose an interface language and applies it. Loading fills the list from
' lingue.txt, keeping each code in lingua at the same index as its list item; selecting an entry
' stores that code in variabilelingua and in setuplingue.txt. The button reads that language's
' it-gen.txt into generale, copies fixed lines onto the main window and Form8, reads trw.txt after
' clearing the tree, and hides this form.
Imports System.IO
Imports System.Text

Public Class Form13
    ''' <summary>
    ''' Holds up to 101 codes, indexes 0 to 100, so entry n matches list item n.
    ''' </summary>
    Public lingua(100) As String
    
    Private Sub Form13_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim fs2 As StreamReader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\lingue.txt", System.Text.Encoding.UTF8)

        Dim linguanr As Integer
        Dim testo3 As String

        ListBox1.Items.Clear()
        ' Starts at -1 so the first accepted line goes to index 0, the list's first item.
        linguanr = -1
        Do

            testo3 = fs2.ReadLine() 'carica in una stringa fino al ritorno a capo

            Try

                ' Lines of two characters or fewer are skipped; at end of file testo3 is Nothing,
                ' Length throws into the empty Catch, and the Until test ends the loop.
                If testo3.Length > 2 Then
                    ' A line reads "code-name": the code goes to lingua, the name to the list, at
                    ' the same index. A line without the dash adds neither.
                    Dim line2 As Object = testo3.Split("-")
                    ListBox1.Items.Add(line2(1))
                    linguanr = linguanr + 1
                    lingua(linguanr) = line2(0)
                End If


            Catch ex As Exception

            End Try

        Loop Until testo3 Is Nothing

        fs2.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        variabilelingua = lingua(ListBox1.SelectedIndex)
        Dim fs4 As FileStream = File.Create(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\setuplingue.txt")
        Dim encoding As UTF8Encoding = New System.Text.UTF8Encoding(True)
        Dim data As Byte() = encoding.GetBytes(variabilelingua)
        fs4.Write(data, 0, data.Length)
        fs4.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim fs2 = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\it-gen.txt", System.Text.Encoding.UTF8)

        Dim testo3
        Dim caratti As Integer = 0
        Do
            testo3 = fs2.ReadLine() 'carica in una stringa fino al ritorno a capo

            Try
                ' The count rises before the store, so generale(0) stays unused and line n of the
                ' file lands in generale(n); the final Nothing is stored one past the last line.
                caratti = caratti + 1
                ReDim Preserve generale(caratti)
                generale(caratti) = testo3

            Catch ex As Exception

            End Try


        Loop Until testo3 Is Nothing
        fs2.Close()

        MDIParent1.FileMenu.Text = generale(1)
        MDIParent1.StampaToolStripMenuItem.Text = generale(2)
        MDIParent1.StampaValutazioneToolStripMenuItem.Text = generale(96)
        MDIParent1.GuidaToolStripMenuItem.Text = generale(103)
        MDIParent1.ChecklistToolStripMenuItem.Text = generale(98)

        MDIParent1.ToolsMenu.Text = generale(97)
        MDIParent1.OpenToolStripMenuItem.Text = generale(99)
        MDIParent1.SaveToolStripMenuItem.Text = generale(100)
        MDIParent1.SaveAsToolStripMenuItem.Text = generale(101)
        MDIParent1.ExitToolStripMenuItem.Text = generale(102)

        MDIParent1.Panel1.Visible = False
        cicli = 0




        Dim fs3 = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\trw.txt", System.Text.Encoding.UTF8)
        Dim testo4
        Dim linea3 As Array


        MDIParent1.TreeView1.Nodes.Clear()

        Do

            testo4 = fs3.ReadLine() 'carica in una stringa fino al ritorno a capo

            linea3 = Split(testo4, ";")

            ' In Visual Basic, Nothing equals an empty string here, so the end-of-file read skips
            ' this block; any other line needs at least four semicolon-separated fields.
            If testo4 <> "" Then

                Dim sigla As String = linea3(0)
                Dim nome As String = linea3(1)
                Dim data As String = linea3(2)
                Dim livello As Object = linea3(3)


                If nome = "0" Then

                End If

            End If


        Loop Until testo4 Is Nothing


        fs3.Close()


        Form8.Text = generale(46)
        Form8.Button1.Text = generale(47)
        Form8.Button2.Text = generale(48)
        Form8.Button3.Text = generale(49)
        Form8.Button4.Text = generale(50)
        Form8.Button5.Text = generale(78)
        ' The size follows Button4: with Left at 100 and Top at 80, the form becomes 350 wide and
        ' 280 high.
        Form8.Width = Form8.Button4.Left + 250
        Form8.Height = Form8.Button4.Top + 200

        Me.Hide()
    End Sub
End Class
