' Builds the main MDI window. On load it picks a language from a setup file and labels menus and
' toolbar buttons from a numbered string list. It then fills a navigation tree from a
' semicolon-separated file and, when a database is open, from that database's records. Clicking a
' node splits its name ("id-type") to choose which child form to show, hiding or closing the
' others, and node ids above 70 open Form5 on a chosen cycle. Shared state (variabilelingua,
' generale, a, apertura, nomefera, stosumetodi, ciclochiuso) carries data between these steps, so
' the tree must be loaded before clicks can resolve nodes.
Imports System.Windows.Forms
Imports System.Resources
Imports System.Text
Imports System.IO
Partial Public Class MDIParent1

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses, such as the one on PrintToolStripButton.Click
    ''' below, can bind to these controls.
    ''' </summary>
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Without the setup file only Form13 is shown, as a child placed at left 360, and the tree
    ''' stays empty; every step below runs only when the file exists.
    ''' </summary>
    Private Sub MDIParent1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim linea As String
        Dim parti As Array
        '*********inizio preparazione e caricamento variabili lingua
        If File.Exists(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\setuplingue.txt") = False Then
            Form13.MdiParent = Me
            Form13.Show()
            Form13.Left = 360
        Else
            Dim reader As Object = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\setuplingue.txt", System.Text.Encoding.UTF8)
            ' At end of file linea is Nothing, so Length throws and the exception is swallowed.
            ' The last two-character line wins as the language code.
            Do
                linea = reader.ReadLine
                Try
                    If linea.Length = 2 Then
                        variabilelingua = linea
                    End If
                Catch v As Exception
                End Try
            Loop Until linea Is Nothing
            reader.Close()
            ' The code chosen above is used as a folder name; if no line had exactly two
            ' characters, variabilelingua keeps whatever value it held before.
            reader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\it-gen.txt", System.Text.Encoding.UTF8)
            ' generale is filled from index 1, so generale(n) is line n of it-gen.txt and index 0
            ' stays empty; the end-of-file pass also stores Nothing one slot past the last line.
            Dim cont As Integer = 0
            Do
                linea = reader.ReadLine
                Try
                    cont = cont + 1
                    ReDim Preserve generale(cont)
                    generale(cont) = linea
                Catch v As Exception
                End Try
            Loop Until linea Is Nothing
            reader.Close()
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

            AboutToolStripMenuItem.Text = generale(144)
            GuidaToolStripMenuItem1.Text = generale(145)

            NewToolStripButton.ToolTipText = generale(146)
            OpenToolStripButton.ToolTipText = generale(147)
            PrintToolStripButton.ToolTipText = generale(148)

            ' ShowDialog blocks, so Form1 and the tree are prepared only after Form8 is closed,
            ' with Panel1 hidden meanwhile.
            Panel1.Visible = False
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
            cicli = 0
            ' Same rule as in Resize: the panel stays 122 pixels shorter than the form.
            Panel1.Height = Me.Height - 122
            '*********fine preparazione e caricamento variabili lingua
            'preparato il menù ad albero
            Dim testo As String
            Dim variab1 As String
            Dim variab2 As String
            Dim variab3
            ' Each line is "id;parent;text;type"; parent "0" adds a root node, otherwise the node
            ' goes under a(parent), so a parent must appear earlier in the file. E.g.
            ' "12;3;Testo;4" adds key "12-4" under a("3"). At end of file linea is Nothing, which
            ' VB compares equal to "", so it is skipped like a blank line.
            reader = New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\trw.txt", System.Text.Encoding.UTF8)
            Do
                linea = reader.ReadLine
                parti = Split(linea, ";")
                If linea <> "" Then
                    variab1 = parti(0)
                    variab2 = parti(1)
                    testo = parti(2)
                    variab3 = parti(3)
                    If variab2 = "0" Then
                        a(variab1) = TreeView1.Nodes.Add(variab1 & "-" & variab3, testo)
                    Else
                        a(variab1) = a(variab2).Nodes.Add(variab1 & "-" & variab3, testo)
                    End If
                End If
            Loop Until linea Is Nothing
            reader.Close()
            ' Records of table 5 in the Jet database at nomefera are added, ordered by id, under
            ' the node with id 3. Each is named "7" & id & "-azione", e.g. id 4 gives "74-azione",
            ' with its text from column "1"; ncicli is increased from its current value, not
            ' reset.
            If apertura = 1 Then
                Dim data_source_str As Object = "Provider=Microsoft.JET.OLEDB.4.0;" & _
                "Data Source="
                data_source_str = data_source_str & nomefera
                Dim data_source As OleDb.OleDbConnection
                data_source = New OleDb.OleDbConnection(data_source_str)
                data_source.Open()
                Dim data_cmd As OleDb.OleDbCommand
                data_cmd = New OleDb.OleDbCommand( _
                "SELECT * FROM 5 order by id asc", data_source)
                Dim data_reader As OleDb.OleDbDataReader
                data_reader = data_cmd.ExecuteReader()
                Do While data_reader.Read()
                    a(3).Nodes.Add("7" & data_reader("id") & "-" & "azione", data_reader("1"))
                    ncicli = ncicli + 1
                Loop
                data_source.Close()
            End If
            TreeView1.ExpandAll()
            Form8.MdiParent = Me
        End If
    End Sub
    Private Sub MDIParent1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Panel1.Height = Me.Height - 122
    End Sub
    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        comandaf = 0
        ' While stosumetodi is 1, the message asks the user to close the current sheet first, and
        ' the click changes nothing else.
        If stosumetodi = 1 Then
            MsgBox("In questa fase non è possibile passare ad altra funzione senza interrompere la compilazione della scheda corrente, se si intende passare ad altra funzione chiudere la scheda corrente")
            Exit Sub
        End If
        Form6.Close()
        ' t(0) is the node id and t(1) its type; "azione" nodes close Form8, Form9 and grafici and
        ' are then handled only by the id check further down.
        Dim t As Object = Split(e.Node.Name, "-")
        If t(1) = "azione" Then
            Form8.Close()
            Form9.Close()
            grafici.Close()
        End If
        If t(1) <> "azione" Then
            If t(1) <> "" Then
                ' The type picks the form: 1 to 5 show Form1 to Form5, 6 shows Form9 and 7 shows
                ' grafici. Each branch makes its form an MDI child, hides the other numbered forms
                ' and closes Form8, Form9 and grafici except the one shown. Other numbers do
                ' nothing, and a non-numeric type makes Int throw.
                Dim a1 As Object = Int(t(1))
                If a1 = 1 Then
                    Form1.MdiParent = Me
                    Form1.Show()
                    Form1.Left = Panel1.Width + 50
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf a1 = 2 Then
                    Form2.MdiParent = Me
                    Form2.Show()
                    Form2.Left = 260
                    Form1.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf a1 = 3 Then
                    Form3.MdiParent = Me
                    Form3.Show()
                    Form3.Left = 260
                    Form1.Hide()
                    Form2.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf a1 = 4 Then
                    Form4.MdiParent = Me
                    Form5.Left = Panel1.Width + 50
                    Form4.Show()
                    Form4.Left = 260
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf a1 = 5 Then
                    Form5.MdiParent = Me
                    ' A type-5 node opens Form5 with ciclochiuso reset to 0.
                    ciclochiuso = 0
                    Form5.Show()
                    Form5.Left = Panel1.Width + 50
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                    grafici.Close()
                ElseIf a1 = 6 Then
                    Form9.MdiParent = Me
                    Form9.Show()
                    Form9.Left = Panel1.Width + 50
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    grafici.Close()
                ElseIf a1 = 7 Then
                    grafici.MdiParent = Me
                    grafici.Show()
                    grafici.Left = Panel1.Width + 50
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form5.Hide()
                    Form6.Hide()
                    Form8.Close()
                    Form9.Close()
                End If
            End If
        End If
        If stosumetodi <> 1 Then
            ' formazioni is set to 6 for every click that reaches this point.
            formazioni = 6
            t = Split(e.Node.Name, "-")
            If comandaf = 0 Then
                ' Any node whose id part exceeds 70 takes this path, whether it came from the
                ' database or from trw.txt; CDbl needs the id part to be numeric.
                If CDbl(t(0)) > 70 Then
                    Form6.Close()
                    Form5.MdiParent = Me
                    Form1.Hide()
                    Form2.Hide()
                    Form3.Hide()
                    Form4.Hide()
                    Form9.Hide()
                    Form8.Hide()
                    grafici.Hide()
                    Form5.Show()
                    Form5.Left = Panel1.Width + 50
                    ' Names are "7" followed by the id, so 71 gives cycle 0 and 710 gives cycle 9.
                    ciclochiuso = CInt(Mid(t(0), 2)) - 1
                    ' ciclochiuso and mostra7 are set before Form5.cicloa is called, so that call
                    ' runs with the chosen cycle already in place.
                    mostra7 = 1
                    Form5.cicloa()
                End If
            End If
        End If
    End Sub
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
    End Sub
    ''' <summary>
    ''' A double-click normally toggles a node's expansion; expanding everything keeps the whole
    ''' tree open instead.
    ''' </summary>
    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        TreeView1.ExpandAll()
    End Sub
    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        ' The toolbar print button does exactly what the print-evaluation menu item does.
        StampaValutazioneToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub ChecklistToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChecklistToolStripMenuItem.Click
        ' The PDF is opened from the install folder with the "open" verb, so the program
        ' associated with PDF files shows it; if the file is missing, Start throws.
        Dim P As New System.Diagnostics.Process()
        P.StartInfo.FileName = Application.StartupPath & "\ERA_GDO_sopralluogo.pdf"
        P.StartInfo.Verb = "open"
        P.Start()
    End Sub
End Class
