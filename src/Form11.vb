' Lets the user move one row of the Access table named 5 up or down in its id order, and keeps
' every numbered reference to that row in the other tables in step. Loading lists table 5's rows
' in TreeView1 keyed by id; clicking a node copies that key into selsposta and enables the two
' move buttons. Each move swaps the selected id with its neighbour in table 5, ergoazioni, rischio
' and the tables named 6 to 23, and swaps the matching pair one number lower in attiva's cicloc
' column. Afterwards the handler refills this form's list and Form5's list in the new order,
' clears MDIParent1's tree and re-adds the children of a(7) from the outline file. It then
' disables the buttons until another node is clicked and calls MDIParent1.aggiorna.
Imports System.Data.OleDb
Imports System.IO


Public Class Form11


    ''' <summary>
    ''' Sets the captions from generale entries. It then adds one root node per row of table 5, in
    ''' ascending id order, with the id as the node key and column 1 as the text.
    ''' </summary>
    Private Sub Form11_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ins As Object
        Dim linkfile As Object
        Dim c As OleDbConnection

        Me.Text = generale(104)


        Button1.Text = generale(67)
        Button2.Text = generale(68)
        Button3.Text = generale(50)


        ' The JET 4.0 provider opens the database file whose path is held in nomefera; every
        ' handler here builds the same connection string.
        linkfile = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        linkfile &= nomefera
        c = New OleDbConnection(linkfile)
        TreeView1.Nodes.Clear()


        c.Open()
        ' The move buttons start disabled because selsposta has not been taken from a node of this
        ' list yet.
        Button1.Enabled = False
        Button2.Enabled = False


        TextBox1.Focus()


        Dim comandos As String
        Dim msos As OleDbCommand
        Dim readerx As OleDbDataReader
        comandos = "SELECT * FROM 5 order by id Asc"
        msos = New OleDbCommand(comandos, c)
        readerx = msos.ExecuteReader()
        ins = 0
        While (readerx.Read() = True)
            ' The key is the row id as text, so rows with ids 1, 2 and 3 get keys "1", "2" and
            ' "3". The click handler copies that key, and the move handlers do arithmetic on it.
            TreeView1.Nodes.Add(readerx.Item("id"), readerx.Item("1"))
        End While


        c.Close()
        ' cicli holds the number of listed rows, and it is recomputed after every move.
        cicli = TreeView1.Nodes.Count

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub
    ''' <summary>
    ''' A node with an empty key does nothing, so selsposta and the button states keep whatever the
    ''' last valid click set.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        If e.Node.Name = "" Then
        Else
            ' From here on, selsposta is the id of the clicked row; both move handlers read it to
            ' pick the pair of ids to swap.
            selsposta = e.Node.Name
            Button1.Enabled = True
            Button2.Enabled = True


            Dim tot As String
            Dim totale As Object
            Dim linkfile As Object = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
            linkfile &= nomefera
            Dim c As New OleDbConnection(linkfile)

            c.Open()

            tot = "SELECT COUNT(*) FROM 5"
            totale = New OleDbCommand(tot, c).ExecuteScalar
            c.Close()
            Dim s As String = e.Node.Text
            Replace(s, "'", "''")
        End If


    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim connessione As OleDb.OleDbConnection
        Dim provider As String



        ' Id 1 comes first in ascending order, so it has no neighbour above; the buttons are
        ' disabled so a node must be clicked again.
        If selsposta = 1 Then
            MsgBox("Impossibile spostare su")
            TextBox1.Focus()
            Button1.Enabled = False
            Button2.Enabled = False
            Exit Sub
        End If


        provider = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        provider += nomefera


        connessione = New OleDb.OleDbConnection(provider)
        connessione.Open()

        ' Each Try holds one three-step swap on its own connection session; if a statement throws,
        ' the rest of that swap is skipped and the code goes on to the next table.
        Try

            ' 1000 serves as a parking id, so this relies on no row already holding 1000. With
            ' selsposta 3, row 3 becomes 1000, row 2 becomes 3, and then row 1000 becomes 2.
            Dim sql As String = "update 5 SET id=1000 WHERE [id]=" & selsposta
            Dim sql1 As String = "update 5 SET id=" & selsposta & "  WHERE [id]=" & selsposta - 1
            Dim sql2 As String = "update 5 SET id=" & selsposta - 1 & "  WHERE [id]=1000"

            Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
            Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
            Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


            ' The order matters. Renumbering row 2 to 3 before parking row 3 would leave two rows
            ' with id 3, and the last step could not tell them apart.
            cmd.ExecuteNonQuery()
            cmd1.ExecuteNonQuery()
            cmd2.ExecuteNonQuery()


        Catch ex As Exception

        End Try
        connessione.Close()

        connessione.Open()

        Try

            ' attiva numbers the same entries one lower, so with selsposta 3 this swaps cicloc 2
            ' and 1 through the same 1000 parking value.
            Dim sql As String = "update attiva SET cicloc=1000 WHERE [cicloc]=" & selsposta - 1
            Dim sql1 As String = "update attiva SET cicloc=" & selsposta - 1 & "  WHERE [cicloc]=" & selsposta - 2
            Dim sql2 As String = "update attiva SET cicloc=" & selsposta - 2 & "  WHERE [cicloc]=1000"

            Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
            Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
            Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


            cmd.ExecuteNonQuery()
            cmd1.ExecuteNonQuery()
            cmd2.ExecuteNonQuery()

        Catch ex As Exception

        End Try
        connessione.Close()

        connessione.Open()

        Try

            ' ergoazioni refers to the entry through idazione, which uses the same numbering as
            ' table 5, so the same pair is swapped.
            Dim sql As String = "update ergoazioni SET idazione=1000 WHERE [idazione]=" & selsposta
            Dim sql1 As String = "update ergoazioni SET idazione = " & selsposta & "  WHERE [idazione]=" & selsposta - 1
            Dim sql2 As String = "update ergoazioni SET idazione=" & selsposta - 1 & "  WHERE [idazione]=1000"

            Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
            Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
            Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


            cmd.ExecuteNonQuery()
            cmd1.ExecuteNonQuery()
            cmd2.ExecuteNonQuery()

        Catch ex As Exception

        End Try
        connessione.Close()

        connessione.Open()

        Try

            ' rischio keys its rows by the same id as table 5.
            Dim sql As String = "update rischio SET id=1000 WHERE [id]=" & selsposta
            Dim sql1 As String = "update rischio SET id=" & selsposta & "  WHERE [id]=" & selsposta - 1
            Dim sql2 As String = "update rischio SET id=" & selsposta - 1 & "  WHERE [id]=1000"

            Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
            Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
            Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


            cmd.ExecuteNonQuery()
            cmd1.ExecuteNonQuery()
            cmd2.ExecuteNonQuery()

        Catch ex As Exception

        End Try
        connessione.Close()

        ' The tables named 6 through 23 each carry the same id column, and each gets the same swap
        ' in its own Try, so a failure in one table does not stop the others.
        For viclo As Integer = 6 To 23
            connessione.Open()

            Try

                Dim sql As String = "update " & viclo & " SET id=1000 WHERE [id]=" & selsposta
                Dim sql1 As String = "update " & viclo & " SET id=" & selsposta & "  WHERE [id]=" & selsposta - 1
                Dim sql2 As String = "update " & viclo & " SET id=" & selsposta - 1 & "  WHERE [id]=1000"

                Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
                Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
                Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


                cmd.ExecuteNonQuery()
                cmd1.ExecuteNonQuery()
                cmd2.ExecuteNonQuery()

            Catch ex As Exception

            End Try
            connessione.Close()
        Next

        ' The main window's tree is emptied before the outline file is read back below.
        MDIParent1.TreeView1.Nodes.Clear()

        Const tabella As String = "5"
        Dim ritorno As String
        Dim Sread As StreamReader
        ' The outline file is read as UTF-8 from the all-users application data folder, under
        ' Lingua, in the subfolder named by variabilelingua.
        Dim percorso As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\trw.txt"

        Sread = New StreamReader(percorso, System.Text.Encoding.UTF8)

        ' ReadLine returns Nothing at end of file. VB compares Nothing equal to "", so that final
        ' pass and any blank line skip the body, and the loop then ends.
        Do
            ritorno = Sread.ReadLine()
            Dim azio As Array = Split(ritorno, ";")

            If ritorno <> "" Then

                ' Each line must split into at least four semicolon-separated fields (id, parent,
                ' text, type); a shorter non-empty line makes the indexing below throw.
                Dim idnodo As String = azio(0)
                Dim padrenodo As String = azio(1)
                Dim testonodo As String = azio(2)
                Dim tiponodo As Object = azio(3)

                If padrenodo <> "0" Then                             ' cerco azione attiva
                    ' Only the outline entry with id 7 and a parent other than "0" gets its child
                    ' nodes rebuilt from table 5.
                    If idnodo = 7 Then   'cerco che siano azioni

                        connessione.Open()

                        Dim readera As Object
                        Dim comando As Object = New OleDbCommand("SELECT * FROM " & tabella & " order by id asc", connessione)
                        readera = comando.ExecuteReader()
                        Dim id As Object = 0

                        While readera.Read()
                            id = id + 1
                            ' Children get keys built from a running counter rather than the row
                            ' id. The third row read gets key "73-azione", and its text comes from
                            ' column 1 of table 5.
                            a(7).Nodes.Add("7" & id & "-" & "azione", readera("1"))

                        End While

                        readera.Close()
                        connessione.Close()

                    End If
                End If
            End If
        Loop Until ritorno Is Nothing
        Sread.Close()

        ' Every node of the main window's tree is expanded after it has been refilled.
        MDIParent1.TreeView1.ExpandAll()
        TreeView1.Nodes.Clear()
        Form5.TreeView1.Nodes.Clear()
        connessione.Open()

        Dim readerx2 As OleDbDataReader
        ' This form's list and Form5's list are both rebuilt from table 5 in the new id order,
        ' with keys and text laid out as in the load handler.
        Dim comandos2 As Object = New OleDbCommand("SELECT * FROM 5 order by id Asc", connessione)
        readerx2 = comandos2.ExecuteReader()
        Dim id1 As Object = 0
        While (readerx2.Read() = True)
            TreeView1.Nodes.Add(readerx2.Item("id"), readerx2.Item("1"))
            Form5.TreeView1.Nodes.Add(readerx2.Item("id"), readerx2.Item("1"))
        End While


        connessione.Close()
        cicli = TreeView1.Nodes.Count

        ' The nodes were recreated and none is selected, so the buttons stay off until the next
        ' click sets selsposta again.
        Button1.Enabled = False
        Button2.Enabled = False

        TextBox1.Focus()
        ' MDIParent1.aggiorna runs only after the database swaps and every tree refill are done.
        MDIParent1.aggiorna()

    End Sub

    ''' <summary>
    ''' Moves the selected row one step down. It mirrors the move-up handler, but swaps selsposta
    ''' with selsposta + 1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim connessione As OleDb.OleDbConnection
        Dim provider As String


        ' Matching the row count marks the last row, and this holds only while ids run from 1 up
        ' to the count with no gaps.
        If selsposta = TreeView1.Nodes.Count Then
            MsgBox("Non esiste un livello più basso")
            TextBox1.Focus()
            Button1.Enabled = False
            Button2.Enabled = False
            Exit Sub

        End If

        provider = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        provider += nomefera

        connessione = New OleDb.OleDbConnection(provider)
        connessione.Open()

        Try

            ' With selsposta 2, row 2 is parked at 1000, row 3 becomes 2, and then row 1000
            ' becomes 3; as in the move up, no row may already hold 1000.
            Dim sql As String = "update 5 SET id=1000 WHERE [id]=" & selsposta
            Dim sql1 As String = "update 5 SET id=" & selsposta & "  WHERE [id]=" & selsposta + 1
            Dim sql2 As String = "update 5 SET id=" & selsposta + 1 & "  WHERE [id]=1000"

            Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
            Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
            Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


            cmd.ExecuteNonQuery()
            cmd1.ExecuteNonQuery()
            cmd2.ExecuteNonQuery()


        Catch ex As Exception

        End Try
        connessione.Close()

        connessione.Open()

        Try

            ' The attiva numbering is again one lower: with selsposta 2 this swaps cicloc 1 and 2.
            Dim sql As String = "update attiva SET cicloc=1000 WHERE [cicloc]=" & selsposta - 1
            Dim sql1 As String = "update attiva SET cicloc=" & selsposta - 1 & "  WHERE [cicloc]=" & selsposta
            Dim sql2 As String = "update attiva SET cicloc=" & selsposta & "  WHERE [cicloc]=1000"

            Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
            Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
            Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


            cmd.ExecuteNonQuery()
            cmd1.ExecuteNonQuery()
            cmd2.ExecuteNonQuery()


        Catch ex As Exception

        End Try
        connessione.Close()

        connessione.Open()

        Try

            ' idazione follows table 5's numbering, so the pair swapped here is selsposta and
            ' selsposta + 1.
            Dim sql As String = "update ergoazioni SET idazione=1000 WHERE [idazione]=" & selsposta
            Dim sql1 As String = "update ergoazioni SET idazione = " & selsposta & "  WHERE [idazione]=" & selsposta + 1
            Dim sql2 As String = "update ergoazioni SET idazione=" & selsposta + 1 & "  WHERE [idazione]=1000"

            Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
            Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
            Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


            cmd.ExecuteNonQuery()
            cmd1.ExecuteNonQuery()
            cmd2.ExecuteNonQuery()


        Catch ex As Exception

        End Try
        connessione.Close()

        connessione.Open()

        Try

            Dim sql As String = "update rischio SET id=1000 WHERE [id]=" & selsposta
            Dim sql1 As String = "update rischio SET id=" & selsposta & "  WHERE [id]=" & selsposta + 1
            Dim sql2 As String = "update rischio SET id=" & selsposta + 1 & "  WHERE [id]=1000"

            Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
            Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
            Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


            cmd.ExecuteNonQuery()
            cmd1.ExecuteNonQuery()
            cmd2.ExecuteNonQuery()


        Catch ex As Exception

        End Try
        connessione.Close()

        ' Each of the tables 6 to 23 gets the same downward swap in its own Try block and
        ' connection session.
        For vic As Integer = 6 To 23
            connessione.Open()

            Try

                Dim sql As String = "update " & vic & " SET id=1000 WHERE [id]=" & selsposta
                Dim sql1 As String = "update " & vic & " SET id=" & selsposta & "  WHERE [id]=" & selsposta + 1
                Dim sql2 As String = "update " & vic & " SET id=" & selsposta + 1 & "  WHERE [id]=1000"

                Dim cmd As Object = New OleDb.OleDbCommand(sql, connessione)
                Dim cmd1 As Object = New OleDb.OleDbCommand(sql1, connessione)
                Dim cmd2 As Object = New OleDb.OleDbCommand(sql2, connessione)


                cmd.ExecuteNonQuery()
                cmd1.ExecuteNonQuery()
                cmd2.ExecuteNonQuery()


            Catch ex As Exception

            End Try
            connessione.Close()
        Next

        ' The outline reload below is the same as in the move-up handler: only an entry with id 7
        ' and a non-"0" parent has its children re-added.
        MDIParent1.TreeView1.Nodes.Clear()

        Const tabella As String = "5"
        Dim ritorno As String
        Dim Sread As StreamReader
        Dim percorso As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\trw.txt"

        Sread = New StreamReader(percorso, System.Text.Encoding.UTF8)


        Do
            ritorno = Sread.ReadLine()
            Dim azio As Array = Split(ritorno, ";")

            If ritorno <> "" Then

                Dim idnodo As String = azio(0)
                Dim padrenodo As String = azio(1)
                Dim testonodo As String = azio(2)
                Dim tiponodo As Object = azio(3)

                If padrenodo <> "0" Then                             ' cerco azione attiva
                    If idnodo = 7 Then
                        connessione.Open()

                        Dim readera As Object
                        Dim comandoa As Object = New OleDbCommand("SELECT * FROM " & tabella & " order by id asc", connessione)

                        readera = comandoa.ExecuteReader()
                        Dim id As Object = 0

                        While readera.Read()
                            id = id + 1
                            ' The keys follow the same counter scheme as in the move-up handler,
                            ' so the first row read gets key "71-azione".
                            a(7).Nodes.Add("7" & id & "-" & "azione", readera("1"))

                        End While

                        readera.Close()
                        connessione.Close()

                    End If
                End If
            End If
        Loop Until ritorno Is Nothing
        Sread.Close()

        ' Both lists are cleared and refilled in the new order, so the moved row appears one place
        ' lower.
        TreeView1.Nodes.Clear()
        Form5.TreeView1.Nodes.Clear()
        connessione.Open()

        Dim readerx As OleDbDataReader
        Dim comandos As Object = New OleDbCommand("SELECT * FROM 5 order by id Asc", connessione)
        readerx = comandos.ExecuteReader()
        Dim id1 As Object = 0
        While (readerx.Read() = True)
            TreeView1.Nodes.Add(readerx.Item("id"), readerx.Item("1"))
            Form5.TreeView1.Nodes.Add(readerx.Item("id"), readerx.Item("1"))
        End While


        connessione.Close()
        cicli = TreeView1.Nodes.Count

        Button1.Enabled = False
        Button2.Enabled = False

        TextBox1.Focus()
        MDIParent1.aggiorna()

    End Sub


    ''' <summary>
    ''' Closes the form without touching the database.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()

    End Sub
End Class
