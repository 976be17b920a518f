' Runs the application's MDI main window. Creating or opening an .egd file closes the open child
' forms, rebuilds a side tree from a language-specific trw.txt, and shows Form1 as a child beside
' that tree. Tree nodes are stored by numeric id in the array a, which is shared with Module1, so
' a later line or other code can attach children to a node by its id. Opening a file, and
' aggiorna, also read table 5 of that file through Jet OLE DB and add one node per row under node
' 3. The chosen path is kept in nomefera, which aggiorna needs to be set first.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class MDIParent1

    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents StampaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChecklistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StampaValutazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuidaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GuidaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Holds the same array instance that Module1.a held when this form was built, so nodes stored
    ''' here are visible through Module1.a, and the reverse also holds.
    ''' </summary>
    Public a() As System.Windows.Forms.TreeNode = Module1.a


    ''' <summary>
    ''' Asks for a new file path, resets the session, and rebuilds the tree from trw.txt. It then
    ''' copies the empty db1.mdb template to that path and shows Form1.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, NewToolStripButton.Click
        Dim nome As String
        Dim opf As New SaveFileDialog
        opf.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        opf.Filter = "File di Eragd (*.egd)|*.egd|Tutti i file (*.*)|*.*"
        If opf.ShowDialog(Me) = DialogResult.OK Then
            nome = opf.FileName
            azzera()
        End If
        ' If the dialog is cancelled, nome stays Nothing, and VB string comparison treats Nothing
        ' as equal to "", so nothing below runs.
        If nome <> "" Then
            nomefera = nome
            apertura = 0
            ' These are VB default form instances. Closing one disposes it, so the next reference
            ' to Form1 and the others creates a fresh, empty instance.
            Form1.Close()
            Form2.Close()
            Form3.Close()
            Form4.Close()
            Form5.Close()
            Form6.Close()
            Form8.Close()
            grafici.Close()
            Panel1.Visible = True
            Form2.Hide()
            Form3.Hide()
            Form4.Hide()
            Form5.Hide()
            cicli = 0
            ' The tree panel is sized from the parent form's current height. It is not resized
            ' later by this code.
            Me.Panel1.Height = Me.Height - 105
            Me.TreeView1.Nodes.Clear()
            ' carica alberatura
            Dim titolo As String
            Dim padre As String
            Dim objVoce As String
            Dim objValore As Object
            Dim objVar As String
            Dim objValori As Array, myReader As StreamReader

            ' Each line of trw.txt is read as id;parent;title;value. The folder depends on
            ' variabilelingua, so each language has its own tree labels.
            myReader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\Lingua\" + variabilelingua + "\trw.txt", System.Text.Encoding.UTF8)

            ' ReadLine returns Nothing at the end of the file, which stops the loop. Blank lines
            ' and the final Nothing both fail the <> "" test and are skipped.
            Do
                objVoce = myReader.ReadLine()
                objValori = Split(objVoce, ";")

                If objVoce <> "" Then

                    ' Every non-blank line needs at least four fields and a numeric id. Otherwise
                    ' indexing or CInt throws, and the reader is left open.
                    objVar = objValori(0)
                    padre = objValori(1)
                    titolo = objValori(2)
                    objValore = objValori(3)

                    ' Parent 0 makes a root node. Any other parent must already have appeared
                    ' earlier in the file. For example, "5;2;Title;abc" adds a child of a(2) with
                    ' key "5-abc" and text "Title".
                    If padre = "0" Then
                        a(CInt(objVar)) = Me.TreeView1.Nodes.Add(objVar & "-" & objValore, titolo)
                    Else
                        ' Ma se deve scendere di un livello lo devo lo aggiungo ai TreeNodes del padre con
                        ' l`Add Method
                        a(CInt(objVar)) = a(CInt(padre)).Nodes.Add(objVar & "-" & objValore, titolo)
                    End If
                End If
            Loop Until objVoce Is Nothing
            myReader.Close()
            Me.TreeView1.ExpandAll()
            ' If the copy fails, the message is shown and Form1 is not opened. By then nomefera
            ' already holds the new path and the tree has already been rebuilt.
            Try
                ' The template db1.mdb is copied to the chosen path, replacing a file the user chose
                ' to overwrite.
                System.IO.File.Copy(Application.StartupPath + "\db1.mdb", nomefera, True)
                Form1.MdiParent = Me
                Form1.Show()
                Form1.Left = Me.Panel1.Width + 50
            Catch excp As Exception
                MsgBox(excp.Message)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Loads an existing .egd file: it resets state, loads its data via caricad, rebuilds the
    ''' static tree, then appends one node per row of table 5 under node 3.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        apertura = 0
        Dim objVoce As String
        Dim objVar As String
        Dim titolo As String
        Dim objValore As Object
        Dim padre As String
        Dim ofd As New OpenFileDialog()
        Dim objValori As Array, myReader As StreamReader
        Dim myConn As OleDbConnection
        Dim myCommand As OleDbCommand
        Dim myReader1 As OleDbDataReader
        ofd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ofd.Filter = "File di testo (*.egd)|*.egd|Tutti i file (*.*)|*.*"
        If ofd.ShowDialog(Me) = DialogResult.OK Then
            nomefera = ofd.FileName
            azzera()
            ' Marks the session as opened from an existing file rather than newly created.
            ' ShowNewForm sets this to 0.
            apertura = 1
            Form1.Close()
            Form2.Close()
            Form3.Close()
            Form4.Close()
            Form5.Close()
            Form6.Close()
            Form8.Close()
            grafici.Close()
            caricad()
            Panel1.Visible = True
            Me.TreeView1.Nodes.Clear()
            ' Form1 is shown before the tree is rebuilt, so it appears even if reading trw.txt or
            ' the database later throws.
            Form1.MdiParent = Me
            Form1.Show()
            Form1.Left = Me.Panel1.Width + 50
            Form2.Hide()
            Form3.Hide()
            Form4.Hide()
            Form5.Hide()
            cicli = 0
            Me.Panel1.Height = Me.Height - 105
            myReader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\Lingua\" + variabilelingua + "\trw.txt", System.Text.Encoding.UTF8)

            Do
                objVoce = myReader.ReadLine()
                objValori = Split(objVoce, ";")

                If objVoce <> "" Then

                    objVar = objValori(0)
                    padre = objValori(1)
                    titolo = objValori(2)
                    objValore = objValori(3)

                    If padre = "0" Then
                        a(CInt(objVar)) = Me.TreeView1.Nodes.Add(objVar & "-" & objValore, titolo)
                    Else
                        ' Ma se deve scendere di un livello lo devo lo aggiungo ai TreeNodes del padre con
                        ' l`Add Method
                        a(CInt(objVar)) = a(CInt(padre)).Nodes.Add(objVar & "-" & objValore, titolo)
                    End If
                End If
            Loop Until objVoce Is Nothing
            myReader.Close()
            If apertura = 1 Then
                ' The chosen .egd file is opened directly as a Jet database, which is why
                ' ShowNewForm seeds new files from db1.mdb.
                Dim objConnstring As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
                objConnstring = objConnstring & nomefera

                myConn = New OleDbConnection(objConnstring)
                myConn.Open()
                ' The table is named 5 and is read in id order, so the nodes under node 3 follow
                ' ascending id.
                myCommand = New OleDbCommand("SELECT * FROM 5 order by id asc", myConn)
                myReader1 = myCommand.ExecuteReader
                Dim id As Integer = 0

                Do While myReader1.Read

                    ' Each row becomes a child of a(3) keyed "7" & id & "-azione" with the text
                    ' from column 1. For example, id 4 gives key "74-azione".
                    a(3).Nodes.Add("7" & myReader1("id") & "-" & "azione", myReader1("1"))
                    ncicli = ncicli + 1
                Loop
                myConn.Close()
            End If
            Me.TreeView1.ExpandAll()

        ElseIf nomefera = "" Then
            Exit Sub
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim SaveFileDialog As New SaveFileDialog
        Dim nome As String
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "File di testo (*.txt)|*.txt|Tutti i file (*.*)|*.*"
        If SaveFileDialog.ShowDialog(Me) = DialogResult.OK Then
            nome = SaveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub
    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        ' The toolbar help button and the Guida menu item share one handler.
        GuidaToolStripMenuItem_Click(sender, e)
    End Sub



    Private Sub ToolsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu.Click

    End Sub


    ''' <summary>
    ''' Rebuilds the whole tree for the current nomefera without a dialog and without closing child
    ''' forms. It reads trw.txt first, then table 5, in the same way OpenFile does.
    ''' </summary>
    Public Sub aggiorna()
        TreeView1.Nodes.Clear()
        Dim titolo
        Dim padre
        Dim objVoce As Object
        Dim objValore As Object
        Dim objVar
        Dim objValori As Object, myReader As StreamReader
        Dim myConn As OleDbConnection
        Dim myCommand As OleDbCommand
        Dim myReader1 As OleDbDataReader

        myReader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData + "\Lingua\" + variabilelingua + "\trw.txt", System.Text.Encoding.UTF8)

        Do
            objVoce = myReader.ReadLine()
            objValori = Split(objVoce, ";")

            If objVoce <> "" Then

                objVar = objValori(0)
                padre = objValori(1)
                titolo = objValori(2)
                objValore = objValori(3)

                If padre = "0" Then
                    ' The variables here are untyped, so the id and parent strings are converted
                    ' to array indexes implicitly at runtime. A non-numeric id throws here.
                    a(objVar) = Me.TreeView1.Nodes.Add(objVar & "-" & objValore, titolo)
                Else
                    ' Ma se deve scendere di un livello lo devo lo aggiungo ai TreeNodes del padre con
                    ' l`Add Method
                    a(objVar) = a(padre).Nodes.Add(objVar & "-" & objValore, titolo)
                End If
            End If
        Loop Until objVoce Is Nothing
        myReader.Close()
        Dim objConnstring As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        objConnstring = objConnstring & nomefera

        myConn = New OleDbConnection(objConnstring)
        myConn.Open()
        myCommand = New OleDbCommand("SELECT * FROM 5 order by id asc", myConn)
        myReader1 = myCommand.ExecuteReader
        Dim id As Integer = 0
        Do While myReader1.Read

            a(3).Nodes.Add("7" & myReader1("id") & "-" & "azione", myReader1("1"))
            ' ncicli is increased by one per row and is not reset in this method, so each call
            ' adds the row count again.
            ncicli = ncicli + 1
        Loop
        myConn.Close()
        TreeView1.ExpandAll()
    End Sub

End Class
