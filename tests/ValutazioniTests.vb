''' <summary>Jobs 3, 4 and 5: a new assessment, an opened one, and its company data.</summary>
<TestFixture()> Public Class ValutazioniTests

    ' The program as a user starts it, with a new assessment chosen in the start dialog.
    Private Shared Function AvviaConNuova() As String
        Prepara()
        Dim percorso As String = NuovoPercorso()
        ' Button1 of the start dialog asks for a new assessment, and percorso answers the save
        ' dialog.
        Rispondi(Sub() MDIParent1.Show(), New Action(Of Form)(Sub(f) DirectCast(f, Form8).Button1.PerformClick()), percorso)
        Return percorso
    End Function

    Private Shared Function Azioni() As IEnumerable(Of String)
        ' The names of the actions, read from the children of the third node of the main tree.
        Return MDIParent1.TreeView1.Nodes(0).Nodes(2).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text)
    End Function

    <Test()> Public Sub NuovaValutazioneCopiaIlModelloDalDialogoDalMenuEDallaBarra()
        Dim dalDialogo As String = AvviaConNuova()
        Assert.AreEqual(0L, Leggi(dalDialogo, "SELECT COUNT(*) FROM ""5"""))
        Dim dalMenu As String = NuovoPercorso()
        Rispondi(Sub() MDIParent1.NewToolStripMenuItem.PerformClick(), dalMenu)
        ' A new assessment is expected to be a copy of the db1.mdb template, so its size matches,
        ' and its path goes to nomefera and Form1.
        Assert.AreEqual(New FileInfo(Path.Combine(Application.StartupPath, "db1.mdb")).Length, New FileInfo(dalMenu).Length)
        Assert.AreEqual(dalMenu, nomefera)
        Assert.AreEqual(dalMenu, Form1.tb1(1).Text)
        Assert.AreEqual(5, MDIParent1.TreeView1.Nodes(0).Nodes.Count)
        Dim esistente As String = Valutazione("Cassa")
        ' Choosing an existing file replaces it with the template, which leaves table 5 empty.
        Rispondi(Sub() MDIParent1.NewToolStripButton.PerformClick(), esistente)
        Assert.AreEqual(esistente, Form1.tb1(1).Text)
        Assert.AreEqual(0L, Leggi(esistente, "SELECT COUNT(*) FROM ""5"""), "an existing file is replaced by the template")
    End Sub

    <Test()> Public Sub AnnullareNuovaLasciaLaValutazioneCorrente()
        Dim corrente As String = AvviaConNuova()
        ' Cancelling the save dialog must leave the current assessment open.
        Rispondi(Sub() MDIParent1.NewToolStripMenuItem.PerformClick(), CType(Nothing, String))
        Assert.AreEqual(corrente, nomefera)
        Assert.IsTrue(Form1.Visible)
    End Sub

    <Test()> Public Sub AprireMostraLeAzioniEAttivaIMetodiDaAttiva()
        AvviaConNuova()
        Dim percorso As String = Valutazione("Cassa", "Scaffali")
        ' Sender Fp8-2-1 at cicloc 0 is expected to switch on OCRA, Strain Index, HAL and Rula for
        ' the first action and set attiva(8, 2); Fp9-12-1 at cicloc 1 switches on NIOSH alone for
        ' the second.
        Sql(percorso, "INSERT INTO attiva (sender, cicloc) VALUES ('Fp8-2-1', 0), ('Fp9-12-1', 1)")
        Rispondi(Sub() MDIParent1.OpenToolStripMenuItem.PerformClick(), percorso)
        Assert.AreEqual({"Cassa", "Scaffali"}, Azioni())
        Assert.AreEqual({1, 1, 1, 1, 0}, {ocrasi(0), sindexsi(0), halsi(0), rulasi(0), nioshattivo(0)})
        Assert.AreEqual({0, 1}, {ocrasi(1), nioshattivo(1)})
        Assert.AreEqual(1, attiva(8, 2))
        Dim altra As String = Valutazione("Magazzino")
        ' Opening another file must reset the flags left by the previous one.
        Rispondi(Sub() MDIParent1.OpenToolStripButton.PerformClick(), altra)
        Assert.AreEqual({"Magazzino"}, Azioni())
        Assert.AreEqual(altra, Form1.tb1(1).Text)
        Assert.AreEqual({0, 0, 0, 0, 0}, {ocrasi(0), sindexsi(0), halsi(0), rulasi(0), attiva(8, 2)}, "the flags of the file opened before")
    End Sub

    <Test()> Public Sub DatiAziendaliSalvatiERivistiAllaRiapertura()
        Dim percorso As String = AvviaConNuova()
        Dim campi As List(Of Control) = Form1.FlowLayoutPanel2.Controls.Cast(Of Control)().ToList()
        Assert.AreEqual(7, campi.Count)
        For i As Integer = 1 To 6
            ' campi(i) is tb1(i + 1) and is stored in column i + 1: for example, campi(3) gives
            ' "valore 4" in column 4, while tb1(1), left untouched, holds the path stored in
            ' column 1.
            campi(i).Text = "valore " & (i + 1)
        Next
        Form1.Button2.PerformClick()
        Assert.IsTrue(Form5.Visible)
        Assert.AreEqual("valore 4", Leggi(percorso, "SELECT ""4"" FROM ""1"""))
        Assert.AreEqual(percorso, Leggi(percorso, "SELECT ""1"" FROM ""1"""))

        Apri(percorso)
        Assert.AreEqual("valore 7", Form1.tb1(7).Text)
        Form1.tb1(3).Text = "cambiato"
        ' Saving again after reopening updates the single row of table 1 rather than adding a
        ' second one.
        Form1.Button2.PerformClick()
        Assert.AreEqual(1L, Leggi(percorso, "SELECT COUNT(*) FROM ""1"""))
        Assert.AreEqual("cambiato", Leggi(percorso, "SELECT ""3"" FROM ""1"""))
    End Sub

    <Test()> Public Sub SenzaNomeIDatiAziendaliNonSonoSalvati()
        Dim percorso As String = AvviaConNuova()
        ' Without a name, saving must be refused with a message: no row is written and Form5 is
        ' not shown.
        Form1.tb1(1).Text = ""
        Form1.tb1(2).Text = "Rossi srl"
        Dim messaggi As List(Of String) = Rispondi(Sub() Form1.Button2.PerformClick())
        Assert.AreEqual({"Nome valutazione Obbligatorio"}, messaggi)
        Assert.AreEqual(0L, Leggi(percorso, "SELECT COUNT(*) FROM ""1"""))
        Assert.IsFalse(Form5.Visible)
    End Sub
End Class
