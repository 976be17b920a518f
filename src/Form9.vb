' Lists, for each record of table 5 in the JET database named by nomefera, the evaluation methods
' whose marker values are stored in tables 8 and 9, and hands the chosen method off to Form5. On
' load, riprendiattiva fills shared per-record flag arrays (ocrasi, sindexsi, halsi, rulasi,
' nioshattivo, lmattivo). A second pass turns those flags into one TreeView1 root per record, with
' one child per method. Clicking a child, Button3 or the public ver* routines set shared globals
' (comandaf, stosumetodi, formazioni, ciclochiuso, via) and then start Form5.Timer2, so those
' globals are all assigned before the timer starts. salvaattiva writes a row of table attiva by
' updating first and inserting when the update did not change exactly one row.
Imports System.Data.OleDb
Public Class Form9
    ''' <summary>
    ''' Sets the flags at index cicloc to 1 for each method whose marker value appears in the table
    ''' 8 and table 9 rows with that id. It only ever sets flags, so the caller must clear them
    ''' first, as Form9_Load does. For example, a table 9 row whose column 12 holds Fp9-12-1 sets
    ''' nioshattivo(cicloc) and leaves the other five flags as they were.
    ''' </summary>
    Private Sub riprendiattiva(ByVal cicloc As Integer)
        Dim sperimentale As OleDbDataReader
        Dim proprieta As String
        Dim nomediv() As String
        proprieta = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        proprieta = proprieta & nomefera
        Dim dbcentrale = New OleDbConnection(proprieta)
        Dim dbcentrale2 = New OleDbConnection(proprieta)
        dbcentrale2.Open()
        Dim stringa As String
        Dim comando As New OleDbCommand(stringa, dbcentrale2)
        dbcentrale.Open()

        ' The id is concatenated into the SQL text; cicloc is an Integer, so only digits reach the
        ' query.
        Dim ddd2 As New OleDbCommand("SELECT * FROM 8 where id=" & cicloc, dbcentrale)
        sperimentale = ddd2.ExecuteReader
        Do While sperimentale.Read
            ' Columns 1 and 53 of table 8 and columns 28, 33 and 34 of table 9 each switch on the
            ' same four flags together, so any one of them is enough to list Ocra, Strain Index,
            ' HAL and Rula.
            If sperimentale.Item("1") = "Fp8-1-1" Then
                nomediv = Split(sperimentale.Item("1"), "-")

                ocrasi(cicloc) = 1
                sindexsi(cicloc) = 1
                halsi(cicloc) = 1
                rulasi(cicloc) = 1
            End If
            If sperimentale.Item("39") = "Fp8-39-1" Then

                lmattivo(cicloc) = 1
            End If
            If sperimentale.Item("53") = "Fp8-53-1" Then
                nomediv = Split(sperimentale.Item("53"), "-")

                ocrasi(cicloc) = 1
                sindexsi(cicloc) = 1
                halsi(cicloc) = 1
                rulasi(cicloc) = 1
            End If
        Loop


        ' The table 8 reader is still open on dbcentrale; closing and reopening the connection
        ' releases it so the table 9 query can run on the same connection.
        dbcentrale.Close()
        dbcentrale.Open()

        Dim ddd As New OleDbCommand("SELECT * FROM 9 where id=" & cicloc, dbcentrale)
        sperimentale = ddd.ExecuteReader
        Do While sperimentale.Read
            If sperimentale.Item("12") = "Fp9-12-1" Then
                nioshattivo(cicloc) = 1
            End If
            If sperimentale.Item("28") = "Fp9-28-1" Then


                ocrasi(cicloc) = 1
                sindexsi(cicloc) = 1

                halsi(cicloc) = 1
                rulasi(cicloc) = 1
            End If
            If sperimentale.Item("33") = "Fp9-33-1" Then


                ocrasi(cicloc) = 1
                sindexsi(cicloc) = 1
                halsi(cicloc) = 1
                rulasi(cicloc) = 1
            End If
            If sperimentale.Item("34") = "Fp9-34-1" Then


                ocrasi(cicloc) = 1
                sindexsi(cicloc) = 1
                halsi(cicloc) = 1
                rulasi(cicloc) = 1
            End If

        Loop
        dbcentrale.Close()
        dbcentrale2.Close()
    End Sub
    ''' <summary>
    ''' Runs two passes: the first clears and refills the flags for every row of table 5, and the
    ''' second reads each row's display name and builds TreeView1 from those flags.
    ''' </summary>
    Private Sub Form9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        stosumetodi = 0
        ' Captions come from the shared generale text table by fixed index.
        Me.Text = generale(134)
        Button3.Text = generale(59)
        Button2.Text = generale(62)
        Button4.Text = generale(50)
        Label1.Text = generale(60)
        Label2.Text = generale(61)

        ' The form is sized to end 130 pixels right of and 100 pixels below Button4's top-left
        ' corner, so moving that button in the designer resizes the form.
        Me.Width = Button4.Left + 130
        Me.Height = Button4.Top + 100
        Me.Top = 5
        Me.Left = 2
        Dim id As Object
        Dim proprieta As String


        proprieta = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="

        proprieta = proprieta & nomefera

        Dim dbcentrale = New OleDbConnection(proprieta)


        Dim dbcentrale2 = New OleDbConnection(proprieta)
        dbcentrale2.Open()
        Dim stringa As String
        Dim comando As New OleDbCommand(stringa, dbcentrale2)

        Dim ddd As New OleDbCommand("SELECT * FROM 5 order by id asc", dbcentrale2)
        Dim sperimentale As OleDbDataReader
        sperimentale = ddd.ExecuteReader
        dbcentrale.Open()


        ncicli = 0
        Do While sperimentale.Read
            id = sperimentale.Item("id")
            ' Flags are cleared under the row's id but filled by riprendiattiva under the running
            ' count ncicli. The two name the same slot only when the ids run 1, 2, 3 and so on
            ' without gaps, which the second pass also relies on by querying id = 1 to ncicli.
            ocrasi(id) = 0
            sindexsi(id) = 0
            halsi(id) = 0
            rulasi(id) = 0
            nioshattivo(id) = 0
            lmattivo(id) = 0

            ncicli = ncicli + 1
            riprendiattiva(ncicli)

        Loop
        dbcentrale.Close()
        dbcentrale2.Close()

        proprieta = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="

        proprieta = proprieta & nomefera

        ' dbcentrale2 was closed above, so a fresh connection is made for the tree-building pass.
        dbcentrale2 = New OleDbConnection(proprieta)

        dbcentrale2.Open()

        Dim mediat As Object
        ' mediat counts only the records that get a tree node, so it is the node's position and
        ' key, not the record id. If records 1 and 3 have methods and record 2 has none, they get
        ' keys 0 and 1.
        mediat = 0
        Dim sperimentales As Object
        Dim ocraattivo, nioshatt, lmatt, sindexattivo, halattivo, rulattivo As Object

        For i As Integer = 1 To ncicli
            ' esistono is reset on every pass, so after the loop it holds only whether record
            ' ncicli had a method; Button3 tests that final value.
            esistono = 0
            ocraattivo = ""
            nioshatt = ""
            lmatt = ""
            sindexattivo = ""
            halattivo = ""
            rulattivo = ""

            Dim ddd2 As New OleDbCommand("SELECT * FROM 5 WHERE id = " & i & " order by id asc", dbcentrale2)
            sperimentales = ddd2.ExecuteReader
            ' Read is called once and its result is not checked, so the first matching row
            ' supplies the name in column 1.
            sperimentales.Read()
            If ocrasi(i) = 1 Then
                ocraattivo = "Ocra"
                esistono = 1
            End If

            If nioshattivo(i) = 1 Then
                nioshatt = "Niosh"
                esistono = 1
            End If
            If lmattivo(i) = 1 Then
                lmatt = "Liberty Mutual"
                esistono = 1
            End If

            If sindexsi(i) = 1 Then
                sindexattivo = "Strain Index"
                esistono = 1
            End If
            If halsi(i) = 1 Then
                halattivo = "HAL"
                esistono = 1
            End If
            If rulasi(i) = 1 Then
                rulattivo = "Rula"
                esistono = 1
            End If

            ' A record with no flag set gets no node at all.
            If esistono = 1 Then

                ' Nodes.Add(key, text) stores mediat as the node key, and each child repeats that
                ' same key. A clicked child's Name therefore carries its parent's key, which
                ' TreeView1_NodeMouseClick uses to pick the matching node in MDIParent1's tree.
                a(mediat) = TreeView1.Nodes.Add(mediat, sperimentales("1"))

                ' Children are added in a fixed order (Ocra, Niosh, Liberty Mutual, Strain Index,
                ' HAL, Rula), and their texts must match the strings tested in
                ' TreeView1_NodeMouseClick.
                If ocraattivo <> "" Then
                    a(mediat).Nodes.Add(mediat, ocraattivo)
                End If

                If nioshatt <> "" Then
                    a(mediat).Nodes.Add(mediat, nioshatt)
                End If
                If lmatt <> "" Then
                    a(mediat).Nodes.Add(mediat, lmatt)
                End If

                If sindexattivo <> "" Then
                    a(mediat).Nodes.Add(mediat, sindexattivo)
                End If
                If halattivo <> "" Then
                    a(mediat).Nodes.Add(mediat, halattivo)
                End If

                If rulattivo <> "" Then
                    a(mediat).Nodes.Add(mediat, rulattivo)
                End If

                mediat = mediat + 1
            End If
        Next

        dbcentrale2.Close()
        'controlla per la lista delle analisi

        TreeView1.ExpandAll()

    End Sub

    ''' <summary>
    ''' Writes one row of table attiva keyed by indi. It runs the UPDATE first and stops only when
    ''' that changes exactly one row; any other count, zero or several, falls through to the INSERT.
    ''' </summary>
    Private Sub salvaattiva(ByVal ogged As String, ByVal cicloc As Integer, ByVal selez As Integer, ByVal ind As String)
        Dim proprieta, stringa As String

        proprieta = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        stringa = "Insert into attiva (sender,cicloc,selezione,indi) values("

        ' OLE DB binds parameters by position and ignores their names, so the AddWithValue calls
        ' must stay in the same order as the question marks. Both statements take sender, cicloc,
        ' selezione and then indi, which matches indi coming last in the WHERE clause.
        stringa = stringa & "?"
        stringa = stringa & ",?"
        stringa = stringa & ",?"
        stringa = stringa & ",?"

        stringa = stringa + ")"
        Dim stri As String
        stri = "UPDATE attiva SET "
        stri = stri & " [sender]= ?,"
        stri = stri & " [cicloc]= ?,"
        stri = stri & " [selezione]= ? where indi = ?"
        proprieta = proprieta & nomefera

        Dim dbs As OleDbConnection = New OleDbConnection(proprieta)

        dbs.Open()
        Dim dbcomm As OleDbCommand = New OleDbCommand(stringa, dbs)
        dbcomm.Parameters.AddWithValue("?", ogged)
        ' cicloc and selez are bound as String parameters, not as numbers.
        dbcomm.Parameters.AddWithValue("?", CStr(cicloc))
        dbcomm.Parameters.AddWithValue("?", CStr(selez))
        dbcomm.Parameters.AddWithValue("?", ind)
        Dim dbcommup As OleDbCommand = New OleDbCommand(stri, dbs)
        dbcommup.Parameters.AddWithValue("?", ogged)
        dbcommup.Parameters.AddWithValue("?", CStr(cicloc))
        dbcommup.Parameters.AddWithValue("?", CStr(selez))
        dbcommup.Parameters.AddWithValue("?", ind)

        Try
            If dbcommup.ExecuteNonQuery() = 1 Then
                dbs.Close()
                Exit Sub
            Else
                dbcomm.ExecuteNonQuery()
                dbs.Close()
            End If
        Catch ex As Exception
            ' On any failure the connection is closed and the provider's message is shown. Nothing
            ' is rethrown, so the caller cannot tell a failed save from a successful one.
            dbs.Close()
            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Refuses to continue when esistono is 0. Otherwise it selects node ciclochiuso under
    ''' MDIParent1's third branch, sets formazioni to 12 and starts Form5's timer.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If esistono = 0 Then
            MsgBox("Non esistono le condizioni per procedere con i metodi di valutazione")
        Else

            ' Here ciclochiuso is used as a numeric index, just before it is reset to 0.
            MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(ciclochiuso)
            comandaf = 1
            stosumetodi = 1
            formazioni = 12
            ciclochiuso = 0
            ' Showing Form5 creates and loads its default instance so its node count can be read;
            ' it is hidden again right away.
            Form5.Show()
            cicli = Form5.TreeView1.Nodes.Count
            Form5.Hide()
            ' This check comes after comandaf, stosumetodi and formazioni are set, so on this exit
            ' those globals keep their new values.
            If cicli < 1 Then
                MsgBox("Inserire almeno una azione")
                Exit Sub
            End If
            via = 1
            Form6.Close()

            ' A 1 ms interval makes the Form5 timer fire almost at once after this form hides,
            ' which is how the work is passed to Form5.
            Form5.Timer2.Interval = 1
            Me.Hide()
            Form5.Timer2.Start()
        End If
    End Sub

    ''' <summary>
    ''' Shows grafici as an MDI child placed 50 pixels right of MDIParent1.Panel1, then hides the
    ''' other listed forms and this one.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        grafici.MdiParent = MDIParent1
        grafici.Show()
        grafici.mostragrafici()
        grafici.Left = MDIParent1.Panel1.Width + 50
        Form1.Hide()
        Form2.Hide()
        Form3.Hide()
        Form4.Hide()
        Form6.Hide()

        Form8.Hide()
        Me.Hide()
    End Sub


    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Clears the two globals that the hand-off paths set to 1, then closes.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        stosumetodi = 0
        comandaf = 0
        Me.Close()
    End Sub
    ''' <summary>
    ''' Repeats Button3's hand-off with formazioni 17, selecting the node held in the shared zzz,
    ''' which TreeView1_NodeMouseClick sets on Strain Index and Niosh clicks.
    ''' </summary>
    Public Sub verini(ByVal nome As String)
        MDIParent1.TreeView1.SelectedNode = zzz
        comandaf = 1
        stosumetodi = 1
        formazioni = 17
        Form5.Show()
        cicli = Form5.TreeView1.Nodes.Count
        Form5.Hide()


        via = 1
        Form6.Close()
        Form5.Timer2.Interval = 1
        Me.Hide()
        Form5.Timer2.Start()
    End Sub
    ''' <summary>
    ''' Same hand-off as verini, with formazioni 18.
    ''' </summary>
    Public Sub verisi(ByVal nome As String)
        MDIParent1.TreeView1.SelectedNode = zzz
        comandaf = 1
        stosumetodi = 1
        formazioni = 18
        Form5.Show()
        cicli = Form5.TreeView1.Nodes.Count
        Form5.Hide()
        via = 1
        Form6.Close()
        Form5.Timer2.Interval = 1
        Me.Hide()
        Form5.Timer2.Start()
    End Sub
    ''' <summary>
    ''' Hand-off with formazioni 14 that takes the record index directly as ciclochiuso and sets
    ''' riapertura to 1, without selecting any node in MDIParent1.
    ''' </summary>
    Public Sub veriocra(ByVal nome As Integer)
        riapertura = 1
        ciclochiuso = nome
        comandaf = 1
        stosumetodi = 1
        formazioni = 14
        Form5.Show()
        cicli = Form5.TreeView1.Nodes.Count
        Form5.Hide()
        via = 1
        Form6.Close()
        Form5.Timer2.Interval = 1
        Me.Hide()
        Form5.Timer2.Start()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub

    ''' <summary>
    ''' Each child text picks a formazioni code: Ocra 14, Strain Index 19, HAL 20, Rula 21, Niosh
    ''' 22, Liberty Mutual 23. Clicks on a root match none of the tests and do nothing. Each branch
    ''' then looks up the parent's name in table 5 to set ciclochiuso and hands off to Form5 as
    ''' Button3 does.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim qrs As Object
        Dim dbcomm As OleDbCommand
        Dim progid As Integer
        Dim nomediv As Object
        Dim proprieta As String
        proprieta = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        proprieta = proprieta & nomefera
        Dim dbcentrale = New OleDbConnection(proprieta)


        If e.Node.Text = "Ocra" Then
            ' e.Node.Name is the string key given at load, so this is a key lookup, not a
            ' positional index.
            MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(e.Node.Name)
            comandaf = 1
            stosumetodi = 1
            formazioni = 14
            nomediv = e.Node.Parent.Text

            dbcentrale.Open()


            Try

                ' The parent node's text is the column 1 value and is passed as a parameter. The
                ' loop keeps the id of the last matching row, and a failed query is swallowed,
                ' leaving progid at 0.
                dbcomm = New OleDbCommand("SELECT * FROM 5 where [1] = ?", dbcentrale)
                dbcomm.Parameters.AddWithValue("?", nomediv)
                qrs = dbcomm.ExecuteReader
                Do While qrs.Read

                    progid = qrs("id")

                Loop

            Catch ex As Exception
            End Try
            dbcentrale.Close()
            ' ciclochiuso is zero-based, so record id 3 gives 2. If no row matched, progid is 0
            ' and ciclochiuso becomes -1.
            ciclochiuso = progid - 1
            Form5.Show()
            cicli = Form5.TreeView1.Nodes.Count
            Form5.Hide()
            via = 1
            Form6.Close()
            Form5.Timer2.Interval = 1
            Me.Hide()
            Form5.Timer2.Start()
        End If
        If e.Node.Text = "Strain Index" Then
            ' zzz keeps this node so that verini and verisi can reselect it later.
            zzz = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(e.Node.Name)
            MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(e.Node.Name)
            comandaf = 1
            stosumetodi = 1
            formazioni = 19
            nomediv = e.Node.Parent.Text

            dbcentrale.Open()


            Try

                dbcomm = New OleDbCommand("SELECT * FROM 5 where [1] = ?", dbcentrale)
                dbcomm.Parameters.AddWithValue("?", nomediv)
                qrs = dbcomm.ExecuteReader
                Do While qrs.Read

                    progid = qrs("id")

                Loop

            Catch ex As Exception
            End Try
            dbcentrale.Close()
            ciclochiuso = progid - 1
            Form5.Show()
            cicli = Form5.TreeView1.Nodes.Count
            Form5.Hide()
            via = 1
            Form6.Close()
            Form5.Timer2.Interval = 1
            Me.Hide()
            Form5.Timer2.Start()
        End If

        If e.Node.Text = "Niosh" Then
            zzz = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(e.Node.Name)
            MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(e.Node.Name)
            ' This value is overwritten by progid - 1 below, before Form5 starts.
            ciclochiuso = e.Node.Name
            comandaf = 1
            stosumetodi = 1
            formazioni = 22
            nomediv = e.Node.Parent.Text

            dbcentrale.Open()


            Try

                dbcomm = New OleDbCommand("SELECT * FROM 5 where [1] = ?", dbcentrale)
                dbcomm.Parameters.AddWithValue("?", nomediv)
                qrs = dbcomm.ExecuteReader
                Do While qrs.Read

                    progid = qrs("id")

                Loop

            Catch ex As Exception
            End Try
            dbcentrale.Close()
            ciclochiuso = progid - 1
            Form5.Show()
            cicli = Form5.TreeView1.Nodes.Count
            Form5.Hide()
            via = 1
            Form6.Close()
            Form5.Timer2.Interval = 1
            Me.Hide()
            Form5.Timer2.Start()
        End If

        ' Liberty Mutual follows the same steps as Ocra, with formazioni 23 and without setting
        ' zzz.
        If e.Node.Text = "Liberty Mutual" Then
            MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(e.Node.Name)
            comandaf = 1
            stosumetodi = 1
            formazioni = 23
            nomediv = e.Node.Parent.Text

            dbcentrale.Open()


            Try

                dbcomm = New OleDbCommand("SELECT * FROM 5 where [1] = ?", dbcentrale)
                dbcomm.Parameters.AddWithValue("?", nomediv)
                qrs = dbcomm.ExecuteReader
                Do While qrs.Read

                    progid = qrs("id")

                Loop

            Catch ex As Exception
            End Try
            dbcentrale.Close()
            ciclochiuso = progid - 1
            Form5.Show()
            cicli = Form5.TreeView1.Nodes.Count
            Form5.Hide()
            via = 1
            Form6.Close()
            Form5.Timer2.Interval = 1
            Me.Hide()
            Form5.Timer2.Start()
        End If

        If e.Node.Text = "HAL" Then
            MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(e.Node.Name)
            comandaf = 1
            stosumetodi = 1
            formazioni = 20
            nomediv = e.Node.Parent.Text

            dbcentrale.Open()


            Try

                dbcomm = New OleDbCommand("SELECT * FROM 5 where [1] = ?", dbcentrale)
                dbcomm.Parameters.AddWithValue("?", nomediv)
                qrs = dbcomm.ExecuteReader
                Do While qrs.Read

                    progid = qrs("id")

                Loop

            Catch ex As Exception
            End Try
            dbcentrale.Close()
            ciclochiuso = progid - 1
            Form5.Show()
            cicli = Form5.TreeView1.Nodes.Count
            Form5.Hide()
            via = 1
            Form6.Close()
            Form5.Timer2.Interval = 1
            Me.Hide()
            Form5.Timer2.Start()
        End If
        ' Rula follows the same steps, with formazioni 21; each branch opens and closes its own
        ' use of dbcentrale.
        If e.Node.Text = "Rula" Then
            MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes(e.Node.Name)
            comandaf = 1
            stosumetodi = 1
            formazioni = 21
            nomediv = e.Node.Parent.Text

            dbcentrale.Open()


            Try

                dbcomm = New OleDbCommand("SELECT * FROM 5 where [1] = ?", dbcentrale)
                dbcomm.Parameters.AddWithValue("?", nomediv)
                qrs = dbcomm.ExecuteReader
                Do While qrs.Read

                    progid = qrs("id")

                Loop

            Catch ex As Exception
            End Try
            dbcentrale.Close()
            ciclochiuso = progid - 1
            Form5.Show()
            cicli = Form5.TreeView1.Nodes.Count
            Form5.Hide()
            via = 1
            Form6.Close()
            Form5.Timer2.Interval = 1
            Me.Hide()
            Form5.Timer2.Start()
        End If

    End Sub
End Class
