' Part of the main MDI form that clears the shared assessment state, opens the help PDF and About
' box, and fills result and flag arrays from a Jet database whose path is in nomefera. verifiche
' checks one id against two tables, using a per-language text file to choose which columns to
' test, and writes its outcome into arrays indexed by that id. caricad reads the table attiva and
' sets the attiva matrix and the per-cycle flag arrays that azzera resets, so azzera is meant to
' run before caricad. All state these methods share lives in class fields.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class MDIParent1

    ''' <summary>
    ''' Resets the shared assessment state. Counters and the per-cycle arrays for indices 0 to 1000
    ''' go back to 0 or Nothing.
    ''' </summary>
    Sub azzera()

        ciao = ""
        nomea = ""
        contarisposte = 0
        ' ReDim without Preserve replaces the arrays with new ones holding default values, so each
        ' index runs 0 to 100 and any second index that caricad takes from a sender must stay
        ' within that range.
        ReDim attiva(100, 100)
        ReDim attiva1(100, 100, 100)

        rfa = Nothing
        rfb = Nothing
        rfc = Nothing
        rfd = Nothing
        rfe = Nothing
        rff = Nothing

        ncontrolli1 = Nothing
        ncontrolli2 = Nothing
        ncontrolli3 = Nothing
        ncontrolli4 = Nothing
        cicli = Nothing

        bytearray = Nothing
        nomeim = ""
        stosumetodi = Nothing
        contrnuovaazione = Nothing

        via = Nothing
        ciclochiuso = Nothing
        mostra7 = Nothing
        comandaf = Nothing
        formazioni = Nothing
        ' The bound is inclusive, so 1001 slots are cleared and every array named here needs an
        ' upper bound of at least 1000.
        For h As Integer = 0 To 1000
            sostanzep(h) = 0
            contasostanzep(h) = 0
            ergopo(h) = 0
            contaergopo(h) = 0
            dpi(h) = 0
            contadpi(h) = 0
            azea(h) = 0
            contaazea(h) = 0
            fisica(h) = 0
            contafisica(h) = 0
            azorg(h) = 0
            contaazorg(h) = 0
            ocrasi(h) = Nothing
            sindexsi(h) = Nothing
            halsi(h) = Nothing
            rulasi(h) = Nothing
            nioshattivo(h) = Nothing
            lmattivo(h) = Nothing
        Next
        vengoda = Nothing
        dacaricare = Nothing
        comandapuls = Nothing
        diretto = Nothing
        particolare = Nothing
        nicb1 = Nothing
        nicb2 = Nothing
        nicb3 = Nothing
        nicb4 = Nothing
        nicb5 = Nothing
        nicb6 = Nothing
        nicb14 = Nothing
        nitb15 = Nothing
        azionecorrente = Nothing
        spinta = Nothing

    End Sub

    Private Sub StampaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StampaToolStripMenuItem.Click

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
    End Sub

    Private Sub GuidaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuidaToolStripMenuItem.Click
        With New Process
            ' The "open" verb hands the file to the shell, so whichever application is registered
            ' for .pdf displays it, and Start throws if the file is missing from the startup
            ' folder.
            .StartInfo.FileName = Application.StartupPath & "\Guida_ERA_GDO_1.0.pdf"
            .StartInfo.Verb = "open"
            .Start()
        End With
    End Sub


    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.ShowDialog()

    End Sub

    ''' <summary>
    ''' For each row with this id, every line of the language file is split on ";" and then on ".",
    ''' and the piece after the first dot names a column. For example, "x.5;Lift" tests column "5"
    ''' for "Fp22-5-1", and a match adds 1 to t1 and ", Lift" to t2. Table 22 fills the niosh
    ''' results and table 23 the strain results.
    ''' </summary>
    Sub verifiche(ByVal indice As Integer)
        ' Both results start at 0, so an id with no row in a table keeps 0 there, while
        ' verificaniosh and verificastrain are left unchanged in that case.
        risultatoverifica(indice) = 0
        risultatoverifica1(indice) = 0

        Dim stringa As String

        Dim t1 = 0
        Dim t2 = ""

        ' The Jet 4.0 OLE DB provider is only available to 32-bit processes.
        stringa = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        stringa = stringa & nomefera
        Dim MyConnectionA As New OleDbConnection(stringa)

        MyConnectionA.Open()
        Dim commandeseg = New OleDbCommand("SELECT * FROM 22 where id=" & indice, MyConnectionA)
        Dim readerd As OleDb.OleDbDataReader = commandeseg.ExecuteReader()

        While readerd.Read
            Dim reader1 As StreamReader
            Try
                reader1 = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f22-it.txt", System.Text.Encoding.UTF8)


            Catch ex As Exception
                ' A file that cannot be opened ends verifiche and passes the exception to the
                ' caller.
                Throw
            End Try

            Try
                ' Closing and reopening the file starts the scan at its first line again for every
                ' row, and errors at this step are ignored.
                reader1.Close()
                reader1 = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f22-it.txt", System.Text.Encoding.UTF8)
            Catch ex As Exception
            End Try
            ncontrolli4 = 0

            Dim sLinestot As String
            Do
                ' ReadLine gives Nothing at end of file, which also fails the test below, so the
                ' last pass does nothing and the loop ends.
                sLinestot = reader1.ReadLine()
                If sLinestot <> "" Then
                    Dim vstot = Split(sLinestot, ";")

                    Dim vstot1 = Split(vstot(0), ".")
                    ' A line without a dot throws IndexOutOfRangeException, a non-numeric piece
                    ' throws InvalidCastException, and a zero or negative number is skipped.
                    If CInt(vstot1(1)) > 0 Then
                        ' The piece is used as a column name, so the row must have a column named
                        ' "5" for the example above.
                        If readerd(vstot1(1)) = "Fp22-" & vstot1(1) & "-1" Then
                            t1 = t1 + 1
                            t2 = t2 & ", " & vstot(1)

                        Else

                        End If
                    End If

                End If

            Loop Until sLinestot Is Nothing
            reader1.Close()
            ' t1 and t2 are not reset between rows, so if several rows share this id, their
            ' matches add up.
            If t1 > 0 Then
                verificaniosh(indice) = 0
                motivoniosh(indice) = t2
                risultatoverifica(indice) = 1
            Else
                verificaniosh(indice) = 1
                risultatoverifica(indice) = 0

            End If

        End While
        MyConnectionA.Close()
        ' Resetting here keeps table 22 matches out of the strain result.
        t2 = ""
        t1 = 0

        MyConnectionA = New OleDbConnection(stringa)
        MyConnectionA.Open()
        ' Same scan as above, but against table 23 and f23-it.txt, with values of the form
        ' "Fp23-N-1".
        Dim commandeseg1 = New OleDbCommand("SELECT * FROM 23 where id=" & indice, MyConnectionA)
        Dim readerd1 As OleDb.OleDbDataReader = commandeseg1.ExecuteReader()

        While readerd1.Read

            Dim reader2 As StreamReader
            Try
                reader2 = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f23-it.txt", System.Text.Encoding.UTF8)


            Catch ex As Exception
                Throw
            End Try
            Try
                reader2.Close()
                reader2 = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f23-it.txt", System.Text.Encoding.UTF8)

            Catch ex As Exception
            End Try

            ncontrolli4 = 0

            Dim sLinestot As String
            Do
                sLinestot = reader2.ReadLine()
                If sLinestot <> "" Then
                    Dim vstot = Split(sLinestot, ";")
                    Dim vstot1 = Split(vstot(0), ".")
                    If CInt(vstot1(1)) > 0 Then

                        If readerd1(vstot1(1)) = "Fp23-" & vstot1(1) & "-1" Then
                            t1 = t1 + 1
                            t2 = t2 & ", " & vstot(1)

                        Else

                        End If
                    End If

                End If

            Loop Until sLinestot Is Nothing
            reader2.Close()

            If t1 > 0 Then

                verificastrain(indice) = 0
                motivostrain(indice) = t2
                risultatoverifica1(indice) = 1

            Else
                verificastrain(indice) = 1
                risultatoverifica1(indice) = 0

            End If


        End While

        MyConnectionA.Close()

    End Sub

    ''' <summary>
    ''' An OleDb connection can have only one open DataReader, so the attiva query runs on a second
    ''' connection while the table 5 reader stays open on the first. The inner query does not use id
    ''' and flags are only ever set to 1, so repeating it for each table 5 row gives the same final
    ''' state.
    ''' </summary>
    Sub caricad()

        ' These are untyped, so they hold Object values, and using them as array indices relies on
        ' late-bound conversion to Integer.
        Dim id, sender, cicloc, selezione

        Dim vettorea
        Dim stringa As String

        stringa = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        stringa = stringa & nomefera
        Dim MyConnection As OleDbConnection
        Dim MyConnection1 As OleDbConnection

        MyConnection1 = New OleDbConnection(stringa)
        MyConnection1.Open()


        Dim command1 As OleDbCommand
        Dim MyReader1 As OleDbDataReader

        command1 = New OleDbCommand("SELECT * FROM 5 order by id asc", MyConnection1)
        MyReader1 = command1.ExecuteReader()
        MyConnection = New OleDbConnection(stringa)
        MyConnection.Open()

        While MyReader1.Read
            id = MyReader1("id")
            Dim command2 As OleDbCommand
            Dim MyReader2 As OleDbDataReader
            command2 = New OleDbCommand("SELECT * FROM attiva", MyConnection)
            MyReader2 = command2.ExecuteReader()

            While MyReader2.Read

                sender = MyReader2("sender")
                cicloc = MyReader2("cicloc")
                selezione = MyReader2("selezione")

                ' sender has the form "FpF-K-1". F selects the form, and K is the second index of
                ' attiva, so "Fp9-12-1" sets attiva(9, 12). cicloc indexes the per-cycle arrays,
                ' which azzera clears for 0 to 1000.
                vettorea = Split(sender, "-")
                ' Only the exact senders tested below change anything, and every other sender is
                ' read and ignored.
                If vettorea(0) = "Fp8" Then
                    If sender = "Fp8-1-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        ' The second dash-separated piece becomes the index, so "Fp8-2-1" sets
                        ' attiva(8, 2).
                        attiva(8, vettorea(1)) = 1
                    End If
                    If sender = "Fp8-2-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        ' Only Fp8-2-1 also sets rulasi, on top of the three flags it shares with
                        ' Fp8-1-1.
                        rulasi(cicloc) = 1
                        attiva(8, vettorea(1)) = 1
                    End If

                End If

                If vettorea(0) = "Fp9" Then
                    If sender = "Fp9-12-1" Then
                        ' Fp9-12-1 sets only nioshattivo and none of the three flags that the
                        ' other Fp9 senders set.
                        nioshattivo(cicloc) = 1
                        attiva(9, vettorea(1)) = 1
                    End If
                    If sender = "Fp9-27-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        attiva(9, vettorea(1)) = 1
                    End If
                    If sender = "Fp9-29-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        attiva(9, vettorea(1)) = 1
                    End If
                    If sender = "Fp9-34-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        attiva(9, vettorea(1)) = 1
                    End If
                    If sender = "Fp9-35-1" Then
                        ocrasi(cicloc) = 1
                        sindexsi(cicloc) = 1
                        halsi(cicloc) = 1
                        attiva(9, vettorea(1)) = 1
                    End If
                End If


            End While
            ' The inner reader must be closed before the next outer row runs a new query on the
            ' same connection.
            MyReader2.Close()

        End While
        MyConnection.Close()
        MyConnection1.Close()


    End Sub

End Class
