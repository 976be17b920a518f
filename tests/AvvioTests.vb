''' <summary>Jobs 1 and 2: the program's start, with and without a language chosen.</summary>
<TestFixture()> Public Class AvvioTests

    ''' <summary>
    ''' On a first start with no language saved, showing the main window is expected to bring up
    ''' Form13, whose list offers only Italiano.
    ''' </summary>
    <Test()> Public Sub PrimoAvvioFaScegliereLaLinguaEDaLeVociDeiMenu()
        Prepara(linguaScelta:=False)
        MDIParent1.Show()
        Assert.IsTrue(Form13.Visible)
        Assert.AreEqual({"Italiano"}, Form13.ListBox1.Items.Cast(Of String)())
        ' Selecting the entry is enough to write the language code "it" to setuplingue.txt; the
        ' file is checked before the button is clicked.
        Form13.ListBox1.SelectedIndex = 0
        Assert.AreEqual("it", File.ReadAllText(Lingua & "/setuplingue.txt"))
        ' Confirming is expected to set the menu captions in Italian, including the button of
        ' Form8, which is not shown yet.
        Form13.Button1.PerformClick()
        Assert.AreEqual("File", MDIParent1.FileMenu.Text)
        Assert.AreEqual("Stampa valutazione", MDIParent1.StampaValutazioneToolStripMenuItem.Text)
        Assert.AreEqual("Esci", MDIParent1.ExitToolStripMenuItem.Text)
        Assert.AreEqual("Apri valutazione", Form8.Button2.Text)
    End Sub

    <Test()> Public Sub AvvioConLinguaApreIlDialogoEPoiLAlberoConLeAzioni()
        Prepara()
        Dim percorso As String = Valutazione("Cassa", "Scaffali")
        Dim dialogo As Form8 = Nothing
        ' The handler keeps the start dialog so its captions can be checked after it closes, then
        ' clicks Button2, which the test expects to be answered with percorso.
        Rispondi(Sub() MDIParent1.Show(),
                 New Action(Of Form)(Sub(f)
                                         dialogo = f
                                         DirectCast(f, Form8).Button2.PerformClick()
                                     End Sub),
                 percorso)
        Assert.AreEqual("Benvenuto", dialogo.Text)
        Assert.AreEqual("Nuova valutazione", dialogo.Button1.Text)
        Assert.AreEqual("Apri", MDIParent1.OpenToolStripMenuItem.Text)
        Assert.AreEqual("Nuova valutazione", MDIParent1.NewToolStripButton.ToolTipText)
        Dim radice As TreeNode = MDIParent1.TreeView1.Nodes(0)
        ' The main tree is expected to have five top nodes; the third holds one child per action,
        ' in the order given to Valutazione.
        Assert.AreEqual({"2-1", "5-5", "3-0", "6-6", "7-7"}, radice.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Name))
        Assert.AreEqual({"71-azione Cassa", "72-azione Scaffali"}, radice.Nodes(2).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Name & " " & n.Text))
        Assert.IsTrue(Form1.Visible)
        Assert.AreEqual(percorso, Form1.tb1(1).Text)
    End Sub
End Class
