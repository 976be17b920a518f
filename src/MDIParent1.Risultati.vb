' Builds the localized result texts for one assessed record, and rebuilds the main window's menus
' and tree from language files and the Jet database. risulta first sets a default text for each
' method from per-record flag arrays. It then reads completion flags from tables 14 to 21 and
' scores from table rischio for the same id, and replaces a default only where that method's flag
' is 1. Every user-visible string comes from generale, the 1-based line array that ricaricamidi
' fills from it-gen.txt, so generale must be loaded before risulta runs. ricaricamidi also shows
' Form8 modally, then builds TreeView1 from trw.txt and, when apertura is 1, from table 5.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class MDIParent1

    Private Sub risulta(ByVal i As Integer)
        verifiche(i)
        risultatoniosh = ""
        ' An active NIOSH method gets generale(24) when its verification passed or
        ' risultatoverifica is 0; otherwise it gets generale(25) followed by the stored reason. An
        ' inactive method gets generale(26).
        If nioshattivo(i) = 1 Then

            If verificaniosh(i) = 1 Then
                risultatoniosh = generale(24)
            Else
                If risultatoverifica(i) = 0 Then
                    risultatoniosh = generale(24)
                Else : risultatoniosh = generale(25) & motivoniosh(i)
                End If
            End If
        Else : risultatoniosh = generale(26)
        End If
        If ocrasi(i) = 1 Then
            risultatoocrad = generale(24)
            risultatoocras = generale(24)
        Else
            risultatoocrad = generale(26)
            risultatoocras = generale(26)
        End If

        ' Same pattern as NIOSH, using risultatoverifica1, generale(27) and motivostrain.
        If lmattivo(i) = 1 Then

            If verificastrain(i) = 1 Then
                risultatolm = generale(24)
            Else
                If risultatoverifica1(i) = 0 Then
                    risultatolm = generale(24)
                Else : risultatolm = (generale(27) & motivostrain(i))
                End If
            End If
        Else : risultatolm = generale(26)
        End If

        ' The index, ru and ha methods have no verification step, so the default is only
        ' generale(24) for selected or generale(26) for not selected.
        If sindexsi(i) = 1 Then
            risultatosit = generale(24)
        Else
            risultatosit = generale(26)
        End If

        If rulasi(i) = 1 Then
            risultatoru = generale(24)
        Else
            risultatoru = generale(26)
        End If

        If halsi(i) = 1 Then
            risultatoha = generale(24)
        Else
            risultatoha = generale(26)
        End If

        ' Each fine value stays 0 when its table has no row for i or the read throws, because the
        ' Catch blocks are empty. A 0 never equals "1" below, so the default text set above is
        ' kept.
        Dim fine = 0
        Dim fine1 = 0
        Dim fine2 = 0
        Dim fine3 = 0
        Dim fine4 = 0
        Dim fine5 = 0
        Dim fine6 = 0
        Dim fine7 = 0
        Dim spocras, ocrad, niosh, sindex, ha, ru As Object
        Dim lm As Decimal

        Dim percorso As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        percorso = percorso & nomefera
        Dim connessione As New OleDbConnection(percorso)
        Dim comando As OleDbCommand
        Dim lettore As OleDbDataReader

        ' The connection is closed and reopened around each query so the reader from the previous
        ' query is released before the next ExecuteReader.
        connessione.Open()
        comando = New OleDbCommand("SELECT * FROM 14 where id = " & i, connessione)

        Try

            lettore = comando.ExecuteReader
            lettore.Read()
            fine = lettore.Item("fine")

        Catch
        End Try

        connessione.Close()


        connessione.Open()
        comando = New OleDbCommand("SELECT * FROM 15 where id = " & i, connessione)
        Try
            lettore = comando.ExecuteReader
            lettore.Read()
            fine1 = lettore.Item("fine")
        Catch
        End Try

        connessione.Close()

        connessione.Open()
        comando = New OleDbCommand("SELECT * FROM 16 where id = " & i, connessione)
        Try

            lettore = comando.ExecuteReader
            lettore.Read()
            fine2 = lettore.Item("fine")
        Catch
        End Try

        connessione.Close()

        connessione.Open()
        comando = New OleDbCommand("SELECT * FROM 17 where id = " & i, connessione)
        Try

            lettore = comando.ExecuteReader
            lettore.Read()
            fine3 = lettore.Item("fine")
        Catch
        End Try

        connessione.Close()
        connessione.Open()
        comando = New OleDbCommand("SELECT * FROM 18 where id = " & i, connessione)
        Try

            lettore = comando.ExecuteReader
            lettore.Read()
            fine4 = lettore.Item("fine")
        Catch
        End Try

        connessione.Close()
        connessione.Open()
        comando = New OleDbCommand("SELECT * FROM 19 where id = " & i, connessione)
        Try
            lettore = comando.ExecuteReader
            lettore.Read()
            fine5 = lettore.Item("fine")
        Catch
        End Try

        connessione.Close()
        connessione.Open()
        ' Table 20 feeds fine7 and table 21 feeds fine6. fine7 gates the ha score and fine6 gates
        ' the ru score further down.
        comando = New OleDbCommand("SELECT * FROM 20 where id = " & i, connessione)
        Try
            lettore = comando.ExecuteReader
            lettore.Read()
            fine7 = lettore.Item("fine")

        Catch
        End Try

        connessione.Close()
        connessione.Open()
        comando = New OleDbCommand("SELECT * FROM 21 where id = " & i, connessione)
        Try
            lettore = comando.ExecuteReader
            lettore.Read()
            fine6 = lettore.Item("fine")

        Catch
        End Try

        connessione.Close()
        connessione.Open()
        ' This reader stays open and serves every scoring block below until the connection is
        ' closed at the end of the method.
        comando = New OleDbCommand("SELECT * FROM rischio where id = " & i, connessione)
        lettore = comando.ExecuteReader
        lettore.Read()
        ' If the row or a column is missing, spocras and ocrad stay Nothing.
        Try

            spocras = lettore.Item("spocras")
            ocrad = lettore.Item("ocrad")

        Catch ex As Exception

        End Try

        ' The checks run in sequence and the last match wins. For example, a score of 15 passes ">
        ' 11" and then "14.1 to 22.5", so it ends as medium risk.
        If fine = "1" And fine1 = "1" And fine2 = "1" Then
            ' Both scores need all three of tables 14, 15 and 16 marked complete.
            If ocrad >= 0 And ocrad <= 11 Then
                risultatoocrad = generale(42) & "- valore " & ocrad
            End If
            ' A score between 11 and 14.1, for example 12, passes only this test and ends with the
            ' "molto lieve" text.
            If ocrad > 11 Then
                risultatoocrad = "Rischio molto lieve- valore " & ocrad
            End If
            If ocrad >= 14.1 And ocrad <= 22.5 Then
                risultatoocrad = "Rischio medio- valore " & ocrad
            End If
            If ocrad > 22.5 Then
                risultatoocrad = generale(38) & "- valore " & ocrad
            End If
            If spocras >= 0 And spocras <= 11 Then
                risultatoocras = generale(42) & "- valore " & spocras
            End If
            If spocras > 11 Then
                risultatoocras = "Rischio molto lieve- valore " & spocras
            End If
            If spocras >= 14.1 And spocras <= 22.5 Then
                risultatoocras = "Rischio medio- valore " & spocras
            End If
            If spocras > 22.5 Then
                risultatoocras = generale(38) & "- valore " & spocras
            End If

        End If

        ' Unlike the si, ha and ru reads, this read is not inside a Try, so a missing row or
        ' column raises out of the method.
        If fine4 = "1" Then

            lm = lettore.Item("lm")
            ' Example: lm = 2 passes only the "> 1.25 and <= 3" test and gets generale(30). Only
            ' the band above 3 appends the value.
            If lm <= 0.75 Then
                risultatolm = generale(28)
            End If

            If lm >= 0.76 And lm <= 1.25 Then
                risultatolm = generale(29)
            End If

            If lm > 1.25 And lm <= 3 Then
                risultatolm = generale(30)
            End If

            If lm > 3 Then
                risultatolm = generale(31) & "- valore " & lm
            End If
            ' -1 and 0 mean no score. -1 first matches "<= 0.75" and is cleared here.
            If lm = -1 Or lm = 0 Then
                risultatolm = ""
            End If
        End If

        ' Example: niosh = 0.9 gets generale(34) followed by the value. Values above 1 get the
        ' fixed Italian text with the value appended.
        If fine3 = "1" Then
            niosh = lettore.Item("niosh")
            If niosh <= 0.75 Then
                risultatoniosh = generale(33) & " - valore " & niosh
            End If
            If niosh > 0.75 And niosh <= 1 Then
                risultatoniosh = generale(34) & "- valore " & niosh
            End If
            If niosh > 1 Then
                risultatoniosh = "Rischio! Prevenzione primaria. priorità a situazioni con indice più elevato.  Sorveglianza sanitaria (annuale) Formazione e training- valore " & niosh
            End If
            If niosh = -1 Then
                risultatoniosh = ""
            End If
            If niosh = -1 Or niosh = 0 Then
                risultatoniosh = ""
            End If

        End If

        ' The read is inside the Try, so a missing si column leaves the default from the start of
        ' the method.
        Try
            sindex = lettore.Item("si")
            If fine5 = "1" Then
                If sindex <= 3 Then
                    risultatosit = generale(35)
                End If
                If sindex > 3 And sindex <= 5 Then
                    risultatosit = generale(36)
                End If
                If sindex > 5 And sindex <= 7 Then
                    risultatosit = generale(37)
                End If
                If sindex > 7 Then
                    risultatosit = generale(38)
                End If
                If sindex = -1 Then
                    risultatosit = ""
                End If
            End If
        Catch
        End Try

        Try
            ha = lettore.Item("ha")
            ' Example: ha = 0.6 falls in the inclusive 0.56 to 0.78 band and gets generale(40).
            If fine7 = "1" Then
                If ha < 0.56 Then
                    risultatoha = generale(39)
                End If
                If ha >= 0.56 And ha <= 0.78 Then
                    risultatoha = generale(40)
                End If
                If ha > 0.78 Then
                    risultatoha = generale(41)
                End If
                If ha = -1 Then
                    risultatoha = ""
                End If
            End If
        Catch
        End Try

        Try
            ru = lettore.Item("ru")
            If fine6 = "1" Then
                ' ru is banded in pairs. For example, 4 gives generale(43) and any value from 7 up
                ' gives generale(45).
                If ru = 1 Or ru = 2 Then
                    risultatoru = generale(42)
                End If

                If ru = 3 Or ru = 4 Then
                    risultatoru = generale(43)
                End If

                If ru = 5 Or ru = 6 Then
                    risultatoru = generale(44)
                End If
                If ru >= 7 Then
                    risultatoru = generale(45)
                End If
                If ru = -1 Then
                    risultatoru = ""
                End If
            End If
        Catch
        End Try

        connessione.Close()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Opens the bundled PDF guide from the application folder. A missing file makes Start throw,
    ''' because nothing catches it.
    ''' </summary>
    Private Sub GuidaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuidaToolStripMenuItem1.Click
        Dim myProcess As New System.Diagnostics.Process()

        ' Set the path and options.

        myProcess.StartInfo.FileName = Application.StartupPath & "\Guida_ERA_GDO_1.0.pdf"
        ' The "open" verb hands the file to whichever program the shell associates with PDF files.
        myProcess.StartInfo.Verb = "open"

        ' Start the process.
        myProcess.Start()

    End Sub

    ''' <summary>
    ''' Reloads the interface texts and the tree for the language in variabilelingua, then restores
    ''' the main form layout.
    ''' </summary>
    Public Sub ricaricamidi()
        Dim reader
        reader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\" & "it-gen.txt", System.Text.Encoding.UTF8)

        Dim strr
        Dim contt As Integer = 0
        ' Line n of the file lands in generale(n), and generale(0) is never set. The final Nothing
        ' read is also stored. For example, a 3-line file leaves generale(4) = Nothing in an array
        ' of 5 slots.
        Do
            strr = reader.ReadLine()
            Try

                contt = contt + 1
                ReDim Preserve generale(contt)
                generale(contt) = strr
            Catch ex As Exception
            End Try

        Loop Until strr Is Nothing
        reader.Close()


        ' The indexes here are fixed line positions in it-gen.txt, so reordering that file changes
        ' which menu gets which text.
        FileMenu.Text = generale(1)
        StampaToolStripMenuItem.Text = generale(2)
        StampaValutazioneToolStripMenuItem.Text = generale(96)
        GuidaToolStripMenuItem.Text = generale(103)
        ChecklistToolStripMenuItem.Text = generale(98)
        ToolsMenu.Text = generale(97)
        OpenToolStripMenuItem.Text = generale(99)
        SaveToolStripMenuItem.Text = generale(100)
        SaveAsToolStripMenuItem.Text = generale(101)
        ExitToolStripMenuItem.Text = generale(102)
        Panel1.Visible = False
        ' ShowDialog blocks until Form8 closes, so the Left assignment and everything after it run
        ' only afterwards.
        Form8.ShowDialog()
        Form8.Left = 260
        Panel1.Visible = True
        Form1.MdiParent = Me
        Form1.Show()
        Form1.Left = Panel1.Width + 100

        Form2.Hide()
        Form3.Hide()
        Form4.Hide()
        Form5.Hide()
        ' cicli is reset here, while ncicli below is only incremented.
        cicli = 0


        Panel1.Height = Me.Height - 122

        ' Each trw.txt line holds four semicolon-separated fields: node id, parent id, display
        ' text and a key suffix. A line with fewer fields throws an index error.
        reader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\" & "trw.txt", System.Text.Encoding.UTF8)

        Dim str
        Dim cont As Object
        Dim car2 As Object
        Dim car3, car4, car5 As String
        Do
            str = reader.ReadLine()
            Dim teststr() = Split(str, ";")


            ' The Nothing returned at end of file compares equal to "" here, so the final read is
            ' skipped like a blank line.
            If str = "" Then
            Else
                car3 = teststr(0)
                car4 = teststr(1)
                car5 = teststr(2)
                car2 = teststr(3)

                ' Parent "0" means a root node. Any other parent must be added to a by an earlier
                ' line. For example, "5;3;Text;x" adds key "5-x" under a(3).
                If car4 = "0" Then
                    a(car3) = TreeView1.Nodes.Add(car3 & "-" & car2, car5)
                Else
                    a(car3) = a(car4).Nodes.Add(car3 & "-" & car2, car5)
                End If


            End If
        Loop Until str Is Nothing
        reader.Close()

        ' When apertura is 1, each row of table 5 becomes an "azione" child of a(3). Rows are read
        ' in id order, so the nodes follow that order.
        If apertura = 1 Then

            cont = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
            cont = cont & nomefera

            Dim connessione As New OleDbConnection(cont)
            Dim comando As OleDbCommand
            Dim lettore As OleDbDataReader

            connessione.Open()
            comando = New OleDbCommand("SELECT * FROM 5 order by id asc", connessione)

            lettore = comando.ExecuteReader
            Dim conta = 0
            Do While lettore.Read()


                ' Example: id 2 gives the key "72-azione", and the text comes from column "1".
                a(3).Nodes.Add("7" & lettore.Item("id") & "-" & "azione", lettore.Item("1"))
                ncicli = ncicli + 1

            Loop
            connessione.Close()
        End If


        ' Form8 becomes an MDI child only after its modal run has finished.
        TreeView1.ExpandAll()
        Form8.MdiParent = Me


    End Sub


End Class
