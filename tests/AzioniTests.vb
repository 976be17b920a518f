''' <summary>Jobs 6 to 9: the outline, the actions and their sheets, the methods, the order of the actions.</summary>
<TestFixture()> Public Class AzioniTests

    ''' <summary>
    ''' The text boxes come in panel order, and the tests pick them by position, so they depend on
    ''' the order of the sheet's items.
    ''' </summary>
    Private Shared Function Testi() As List(Of TextBox)
        Return Form6.FlowLayoutPanel1.Controls.OfType(Of TextBox)().ToList()
    End Function

    ''' <summary>
    ''' The search reaches nested panels; the names are the option codes stored in the tables, such
    ''' as Fp6-1-1, and a name that is not found fails on the index.
    ''' </summary>
    Private Shared Function Opzione(ByVal nome As String) As RadioButton
        Return DirectCast(Form6.Controls.Find(nome, True)(0), RadioButton)
    End Function

    ''' <summary>
    ''' Only the top-level nodes are read; the children are ignored.
    ''' </summary>
    Private Shared Function Nomi(ByVal albero As TreeView) As IEnumerable(Of String)
        Return albero.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text)
    End Function

    ''' <summary>
    ''' Button1 of Form6 passes to the next sheet; the asserts after each call show that the sheet
    ''' just left has been saved.
    ''' </summary>
    Private Shared Sub Avanti()
        Form6.Button1.PerformClick()
    End Sub

    <Test()> Public Sub LAlberoApreLeSchermateELeSchedeDiOgniAzione()
        ' With ten actions the tenth can be opened as child 9; its row in table 6 has id 10, and
        ' ciclochiuso is expected to hold the zero-based 9.
        Dim azioni() As String = Enumerable.Range(1, 10).Select(Function(i) "Azione " & i).ToArray()
        Dim percorso As String = Valutazione(azioni)
        Sql(percorso, "INSERT INTO ""6"" (""2"", id) VALUES ('Solventi', 10)")
        Apri(percorso)
        Clicca(MDIParent1.TreeView1, Voce(1))
        Assert.IsTrue(Form5.Visible)
        Assert.AreEqual(azioni, Nomi(Form5.TreeView1))
        Clicca(MDIParent1.TreeView1, Voce(3))
        Assert.IsTrue(Form9.Visible)
        ' Form9 and the charts are expected never to show together: opening one hides the other,
        ' and the company node hides the charts.
        Clicca(MDIParent1.TreeView1, Voce(4))
        Assert.IsTrue(grafici.Visible)
        Assert.IsFalse(Form9.Visible)
        Clicca(MDIParent1.TreeView1, Voce(0))
        Assert.IsTrue(Form1.Visible)
        Assert.IsFalse(grafici.Visible)
        Clicca(MDIParent1.TreeView1, Voce(2, 9))
        Assert.AreEqual("Sostanze pericolose", Form6.Text)
        Assert.AreEqual("Solventi", Testi()(0).Text)
        Assert.AreEqual(9, ciclochiuso)
    End Sub

    <Test()> Public Sub MentreSiCompilaUnMetodoLAlberoNonCambiaSchermata()
        Dim percorso As String = Valutazione("Cassa")
        Sql(percorso, "INSERT INTO ""8"" (""1"", id) VALUES ('Fp8-1-1', 1)")
        Apri(percorso)
        ' Form6 is waited for with Attendi because the test only expects it to appear some time
        ' after a click on Form9's tree.
        Clicca(MDIParent1.TreeView1, Voce(3))
        Clicca(Form9.TreeView1, Form9.TreeView1.Nodes(0).Nodes(0))
        Assert.IsTrue(Attendi(Function() Form6.Visible))
        Assert.AreEqual("OCRA - frequenza", Form6.Text)
        ' The single message expected here is the refusal to leave the open method sheet; Form6
        ' stays in front until Button2 closes it.
        Dim messaggi As List(Of String) = Rispondi(Sub() Clicca(MDIParent1.TreeView1, Voce(0)))
        Assert.That(messaggi.Single(), Does.StartWith("In questa fase non è possibile passare ad altra funzione"))
        Assert.IsTrue(Form6.Visible)
        Assert.IsFalse(Form1.Visible)
        Form6.Button2.PerformClick()
        Clicca(MDIParent1.TreeView1, Voce(0))
        Assert.IsTrue(Form1.Visible)
    End Sub

    <Test()> Public Sub UnaNuovaAzioneSiNominaESiCompilanoLeSueSchede()
        Prepara()
        Dim percorso As String = NuovoPercorso()
        ' Button1 of the start dialog makes a new assessment at percorso; then Form1's Button2 and
        ' Form5's Button1 are expected to lead to the Nuova azione sheet.
        Rispondi(Sub() MDIParent1.Show(), New Action(Of Form)(Sub(f) DirectCast(f, Form8).Button1.PerformClick()), percorso)
        Form1.Button2.PerformClick()
        Form5.Button1.PerformClick()
        Assert.AreEqual("Nuova azione", Form6.Text)
        Testi()(0).Text = "Cassa"
        Testi()(1).Text = "Casse"
        Avanti()
        ' The second text is stored in column 2 of table 5 for id 1, and the first text becomes
        ' the action's name in both trees.
        Assert.AreEqual("Casse", Leggi(percorso, "SELECT ""2"" FROM ""5"" WHERE id = 1"))
        Assert.AreEqual({"Cassa"}, Nomi(Form5.TreeView1))
        Assert.AreEqual("71-azione", Voce(2, 0).Name)
        Assert.AreEqual("Sostanze pericolose", Form6.Text)
        Opzione("Fp6-1-1").Checked = True
        Avanti()
        ' The only combo is on sheet 7; index 1 is stored as "2--Seduto", the index plus one, two
        ' dashes and the text, while the unanswered column is stored as "-".
        Form6.FlowLayoutPanel1.Controls.OfType(Of ComboBox)().Single().SelectedIndex = 1
        Avanti()
        Opzione("Fp8-1-1").Checked = True
        ' Sheets 8 to 13 follow each other, with formazioni expected to hold the sheet shown;
        ' Avanti on sheet 13 leads to Form9, and table 13 still gets a row.
        For scheda As Integer = 8 To 13
            Assert.AreEqual(scheda, formazioni)
            Avanti()
        Next
        Assert.IsTrue(Form9.Visible)
        Assert.AreEqual("Fp6-1-1", Leggi(percorso, "SELECT ""1"" FROM ""6"" WHERE id = 1"))
        Assert.AreEqual("2--Seduto", Leggi(percorso, "SELECT ""1"" FROM ""7"" WHERE id = 1"))
        Assert.AreEqual("-", Leggi(percorso, "SELECT ""2"" FROM ""7"" WHERE id = 1"))
        Assert.AreEqual(1L, Leggi(percorso, "SELECT COUNT(*) FROM ""13"" WHERE id = 1"))

        ' Reopening the action is expected to reload the saved answers, and saving sheet 6 again
        ' must update its row rather than add one.
        Clicca(MDIParent1.TreeView1, Voce(2, 0))
        Assert.IsTrue(Opzione("Fp6-1-1").Checked)
        Avanti()
        Assert.AreEqual("Seduto", Form6.FlowLayoutPanel1.Controls.OfType(Of ComboBox)().Single().Text)
        Assert.AreEqual(1L, Leggi(percorso, "SELECT COUNT(*) FROM ""6"""))
    End Sub

    <Test()> Public Sub IMetodiDiOgniAzioneSiApronoDaForm9()
        Dim percorso As String = Valutazione("Cassa", "Scaffali")
        ' These rows are what the test expects to build the method lists: five methods for Cassa
        ' (id 1) and Niosh alone for Scaffali (id 2).
        Sql(percorso, "INSERT INTO ""8"" (""1"", ""39"", id) VALUES ('Fp8-1-1', 'Fp8-39-1', 1)")
        Sql(percorso, "INSERT INTO ""9"" (""12"", id) VALUES ('Fp9-12-1', 2)")
        Apri(percorso)
        Clicca(MDIParent1.TreeView1, Voce(3))
        Dim metodi As TreeView = Form9.TreeView1
        Assert.AreEqual({"Cassa", "Scaffali"}, Nomi(metodi))
        Assert.AreEqual({"Ocra", "Liberty Mutual", "Strain Index", "HAL", "Rula"}, metodi.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.AreEqual({"Niosh"}, metodi.Nodes(1).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))

        ' NIOSH is expected to pass through sheets 22 and 17 and store both under id 2, the second
        ' action; stosumetodi is expected back at 0.
        Clicca(metodi, metodi.Nodes(1).Nodes(0))
        Assert.IsTrue(Attendi(Function() Form6.Visible AndAlso formazioni = 22))
        Opzione("Fp22-1-1").Checked = True
        Avanti()
        Assert.IsTrue(Attendi(Function() Form6.Visible AndAlso formazioni = 17))
        Assert.AreEqual("NIOSH - sollevamento", Form6.Text)
        Testi()(0).Text = "12"
        Avanti()
        Assert.IsTrue(Form9.Visible)
        Assert.AreEqual(0, stosumetodi)
        Assert.AreEqual("Fp22-1-1", Leggi(percorso, "SELECT ""1"" FROM ""22"" WHERE id = 2"))
        Assert.AreEqual("12", Leggi(percorso, "SELECT ""1"" FROM ""17"" WHERE id = 2"))

        ' Liberty Mutual for the first action passes through sheets 23 and 18, and ciclochiuso is
        ' expected to hold 0, its zero-based position.
        Clicca(Form9.TreeView1, Form9.TreeView1.Nodes(0).Nodes(1))
        Assert.IsTrue(Attendi(Function() Form6.Visible AndAlso formazioni = 23))
        Avanti()
        Assert.IsTrue(Attendi(Function() Form6.Visible AndAlso formazioni = 18))
        Assert.AreEqual(0, ciclochiuso)
        Avanti()
        Assert.AreEqual(1L, Leggi(percorso, "SELECT COUNT(*) FROM ""18"" WHERE id = 1"))
        Form9.Button4.PerformClick()
        Assert.IsFalse(Form9.Visible)
    End Sub

    <Test()> Public Sub SenzaMetodiProcediERifiutato()
        Apri(Valutazione("Cassa"))
        Clicca(MDIParent1.TreeView1, Voce(3))
        ' With no method rows the method tree stays empty, and Procedi must be refused.
        Assert.AreEqual(0, Form9.TreeView1.Nodes.Count)
        ' Procedi is hidden in the given window; its rule still holds when it is clicked.
        Form9.Button3.Visible = True
        Dim messaggi As List(Of String) = Rispondi(Sub() Form9.Button3.PerformClick())
        Assert.AreEqual({"Non esistono le condizioni per procedere con i metodi di valutazione"}, messaggi)
    End Sub

    <Test()> Public Sub LOrdineDelleAzioniCambiaInOgniTabella()
        Dim percorso As String = Valutazione("A", "B", "C")
        ' Each action gets rows keyed by its position (ids 1 to 3, and cicloc 0 to 2 in attiva),
        ' so a move can be checked in every table.
        For id As Integer = 1 To 3
            Sql(percorso, "INSERT INTO ""6"" (""2"", id) VALUES (?, ?)", "scheda " & id, id)
            Sql(percorso, "INSERT INTO ergoazioni (idazione, form, sp) VALUES (?, '6', ?)", id, id)
            Sql(percorso, "INSERT INTO rischio (id, niosh) VALUES (?, ?)", id, id)
            Sql(percorso, "INSERT INTO attiva (sender, cicloc) VALUES (?, ?)", "azione " & id, id - 1)
        Next
        Apri(percorso)
        Clicca(MDIParent1.TreeView1, Voce(1))
        Form5.Button2.PerformClick()
        Dim ordine As TreeView = Form11.TreeView1
        Assert.AreEqual({"A", "B", "C"}, Nomi(ordine))

        ' Button1 moves C up one place, swapping positions 2 and 3 in every table: row 2 now holds
        ' C's data, for example sp 3.0, and all three trees read A, C, B.
        Clicca(ordine, ordine.Nodes(2))
        Form11.Button1.PerformClick()
        Assert.AreEqual("C", Leggi(percorso, "SELECT ""1"" FROM ""5"" WHERE id = 2"))
        Assert.AreEqual("scheda 3", Leggi(percorso, "SELECT ""2"" FROM ""6"" WHERE id = 2"))
        Assert.AreEqual(3.0, Leggi(percorso, "SELECT sp FROM ergoazioni WHERE idazione = 2"))
        Assert.AreEqual(3.0, Leggi(percorso, "SELECT niosh FROM rischio WHERE id = 2"))
        Assert.AreEqual("azione 3", Leggi(percorso, "SELECT sender FROM attiva WHERE cicloc = 1"))
        Assert.AreEqual({"A", "C", "B"}, Nomi(ordine))
        Assert.AreEqual({"A", "C", "B"}, Nomi(Form5.TreeView1))
        Assert.AreEqual({"A", "C", "B"}, Voce(2).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))

        Clicca(ordine, ordine.Nodes(0))
        ' Button2 moves A down, giving C, A, B, and cicloc 1 in attiva now holds A's row.
        Form11.Button2.PerformClick()
        Assert.AreEqual({"C", "A", "B"}, Nomi(ordine))
        Assert.AreEqual("azione 1", Leggi(percorso, "SELECT sender FROM attiva WHERE cicloc = 1"))

        Clicca(ordine, ordine.Nodes(0))
        ' Moving the first node up or the last down is refused with a message, and the order in
        ' Form5 stays as it was.
        Assert.AreEqual({"Impossibile spostare su"}, Rispondi(Sub() Form11.Button1.PerformClick()))
        Clicca(ordine, ordine.Nodes(2))
        Assert.AreEqual({"Non esiste un livello più basso"}, Rispondi(Sub() Form11.Button2.PerformClick()))
        Assert.AreEqual({"C", "A", "B"}, Nomi(Form5.TreeView1))
    End Sub
End Class
