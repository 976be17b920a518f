''' <summary>Jobs 11 and 12: the report, the guide and the checklist, About and Exit.</summary>
<TestFixture()> Public Class StampaTests

    ' Company data, two actions with their sheets (an option item of Cassa unanswered), scores
    ' with fine set for Cassa and, for OCRA, Scaffali, checklist faults for both, and the bars of
    ' Cassa.
    Private Shared Function ValutazioneCompleta() As String
        Dim percorso As String = Valutazione("Cassa", "Scaffali")
        ' Sets columns 4 and 5 for every action, which the report is expected to print as "Durata
        ' e pause: 8 30".
        Sql(percorso, "UPDATE ""5"" SET ""4"" = '8', ""5"" = '30'")
        Sql(percorso, "INSERT INTO ""1"" VALUES ('Valutazione 2026', 'Rossi srl', 'Via Roma 1', 'Vendita', 'Mario Rossi', 'Anna Bianchi', '15/12/2026')")
        Sql(percorso, "INSERT INTO ""6"" (""1"", ""2"", id) VALUES ('Fp6-1-1', 'Solventi', 1)")
        Sql(percorso, "INSERT INTO ""7"" (""1"", ""2"", id) VALUES ('2--Seduto', 'Fp7-2-2', 1)")
        Sql(percorso, "INSERT INTO ""8"" (""1"", ""39"", id) VALUES ('Fp8-1-1', '-', 1), ('-', 'Fp8-39-1', 2)")
        Sql(percorso, "INSERT INTO ""9"" (""12"", id) VALUES ('Fp9-12-1', 1), ('Fp9-12-1', 2)")
        ' Each triple gives the sheet and its columns 1 and 2 for the first action.
        For Each scheda As String() In {({"14", "4", "5"}), ({"15", "4", "1--Adeguata"}), ({"16", "0", "-"}), ({"19", "2--Moderato", "10"}),
                                         ({"20", "4", "5"}), ({"21", "1--Da 20° a 45°", "3--Oltre 20°"})}
            Sql(percorso, "INSERT INTO """ & scheda(0) & """ (""1"", ""2"", id, fine) VALUES (?, ?, 1, 1)", scheda(1), scheda(2))
            ' The comparison is between strings, so "14" to "16" pass and "19" to "21" do not;
            ' only the first three sheets also get a row for the second action.
            If scheda(0) <= "16" Then Sql(percorso, "INSERT INTO """ & scheda(0) & """ (""1"", ""2"", id, fine) VALUES (?, ?, 2, 1)", scheda(1), scheda(2))
        Next
        Sql(percorso, "INSERT INTO rischio VALUES (1, 15, 8, 0.9, 0.5, 6, 0.6, 7)")
        ' Scaffali has only the two scores that the report is expected to print as 22.55 and
        ' 11.05.
        Sql(percorso, "INSERT INTO rischio (id, spocras, ocrad) VALUES (2, 11.05, 22.55)")
        Sql(percorso, "INSERT INTO ""22"" (""3"", id) VALUES ('Fp22-3-1', 1)")
        Sql(percorso, "INSERT INTO ""22"" (""1"", id) VALUES ('Fp22-1-1', 2)")
        Sql(percorso, "INSERT INTO ""23"" (""2"", id) VALUES ('Fp23-2-1', 2)")
        ' The score and total pairs give the per-action results checked later: 3 of 4, 1 of 2 and
        ' 1 of 3.
        Sql(percorso, "INSERT INTO ergoazioni (idazione, form, sp, tsp) VALUES (1, '6', 3, 4)")
        Sql(percorso, "INSERT INTO ergoazioni (idazione, form, ep, tep) VALUES (1, '7', 1, 2)")
        Sql(percorso, "INSERT INTO ergoazioni (idazione, form, esec, tesec) VALUES (1, '13', 1, 3)")
        Sql(percorso, "INSERT INTO ""10"" (""1"", ""2"", id) VALUES ('1--Adeguato', '-', 1)")
        Return percorso
    End Function

    Private Shared Function Testo(ByVal pdf As String) As String
        Dim uscita As String = Path.ChangeExtension(pdf, ".txt")
        ' The PDF is turned into text by an external command run hidden; the call waits for the
        ' command to end before the file is read.
        Shell("pdftotext """ & pdf & """ """ & uscita & """", AppWinStyle.Hide, True)
        Return File.ReadAllText(uscita)
    End Function

    <Test()> Public Sub LaStampaScriveLaRelazioneDoveSiDiceEPoiLaApre()
        Apri(ValutazioneCompleta())
        Clicca(MDIParent1.TreeView1, MDIParent1.TreeView1.Nodes(0).Nodes(3))
        Dim pdf As String = NuovoPercorso(".pdf")
        ' No message is expected; the save dialog is answered with pdf, and Aperti is then
        ' expected to hold exactly that path and a line feed.
        Assert.IsEmpty(Rispondi(Sub() MDIParent1.StampaValutazioneToolStripMenuItem.PerformClick(), pdf))
        Assert.IsTrue(Attendi(Function() File.ReadAllText(Aperti) = pdf & vbLf))
        Dim relazione As String = Testo(pdf)
        For Each parte As String In {"Valutazione del rischio ergonomico", "Relazione di valutazione",
                                     "Ragione sociale: Rossi srl", "Elenco delle azioni", "Nome azione: Scaffali", "Durata e pause: 8 30",
                                     "Sostanze pericolose Cassa", "- Si usano sostanze pericolose?: Sì", "- Quali sostanze: Solventi",
                                     "- Postura prevalente: Seduto", "- Il piano di lavoro è regolabile?: No",
                                     "Rischio accettabile- valore 8", "Rischio medio- valore 15",
                                     "Rischio elevato- valore 22.55", "Rischio molto lieve- valore 11.05",
                                     "Condizioni per il metodo NIOSH non rispettate: , Carico instabile",
                                     "Condizioni per il metodo NIOSH non rispettate: , Sollevamento con una sola mano",
                                     "Condizioni per il metodo Liberty Mutual non rispettate: , Pavimento scivoloso o in pendenza",
                                     "- Microclima: Adeguato"}
            StringAssert.Contains(parte, relazione)
        Next
        ' The unanswered lighting question is expected to print with nothing but spaces before the
        ' line end.
        Assert.That(relazione, Does.Match("Illuminazione adeguata\?: *\n"))
        ' Worked totals: 3/4 is 75%, 1/2 is 50%, 1/3 is 33%, and (3+1+1)/(4+2+3) = 5/9 is 56%.
        Assert.That(relazione, Does.Match("Risultati per azione\s+Azione: Cassa\s+Sostanze pericolose\s+75%\s+Ergonomia del posto di lavoro\s+50%\s+Esecuzione del lavoro\s+33%\s+Totale\s+56%"))
        ' Scaffali has no ergoazioni rows, so no results block is expected for it.
        StringAssert.DoesNotContain("Azione: Scaffali", relazione)
    End Sub

    ' Runs azione with the sheet files as a longer assessment has them: a section heading after
    ' an item (f1, f6), the given question, longer than 150 characters, in f11, and a longer
    ' checklist item in f22.
    Private Shared Sub ConSchede(ByVal domanda As String, ByVal azione As Action)
        ' The original texts are kept so that the Finally block writes them back even when azione
        ' fails, leaving them intact for the other tests.
        Dim originali As New Dictionary(Of String, String)
        For Each scheda As String In {"f1", "f6", "f11", "f22"}
            originali(scheda) = File.ReadAllText(Lingua & "/it/" & scheda & "-it.txt")
        Next
        ' Adds a line before the entry for item 1.3, and in f6 one before item 6.2, so a section
        ' heading follows an item.
        File.WriteAllText(Lingua & "/it/f1-it.txt", originali("f1").Replace("1.3;", "1.0;Sede;tb" & vbLf & "1.3;"))
        File.WriteAllText(Lingua & "/it/f6-it.txt", originali("f6").Replace("6.2;", "6.0;Dettagli;tb" & vbLf & "6.2;"))
        File.WriteAllText(Lingua & "/it/f11-it.txt", originali("f11").Replace("Note sull'organizzazione", domanda))
        File.WriteAllText(Lingua & "/it/f22-it.txt", originali("f22").Replace("Carico instabile", "Carico instabile o difficile da afferrare, con il baricentro lontano dal corpo"))
        Try
            azione()
        Finally
            For Each scheda As KeyValuePair(Of String, String) In originali
                File.WriteAllText(Lingua & "/it/" & scheda.Key & "-it.txt", scheda.Value)
            Next
        End Try
    End Sub

    Private Shared Function Parole(ByVal parola As String) As String
        ' Thirty numbered words joined by spaces, such as "voce1 voce2 … voce30", long enough to
        ' test how long answers are laid out.
        Return String.Join(" ", Enumerable.Range(1, 30).Select(Function(k) parola & k))
    End Function

    <Test()> Public Sub LaStampaDiMolteAzioniEDiTestiLunghiNonPerdeNulla()
        ' 101 actions; the method and checklist rows use id 101 so that the last action's data
        ' must also appear.
        Dim percorso As String = Valutazione(Enumerable.Range(1, 101).Select(Function(k) "Azione " & k).ToArray())
        Sql(percorso, "INSERT INTO ""1"" VALUES ('Valutazione 2026', 'Rossi srl', 'Via Roma 1', 'Vendita', 'Mario Rossi', 'Anna Bianchi', '15/12/2026')")
        Sql(percorso, "INSERT INTO ""6"" (""1"", ""2"", id) VALUES ('Fp6-1-1', ?, 1)", Parole("sostanza"))
        Sql(percorso, "INSERT INTO ""11"" (""1"", ""2"", id) VALUES ('Fp11-1-1', ?, 1)", Parole("nota"))
        Sql(percorso, "INSERT INTO ""9"" (""12"", id) VALUES ('Fp9-12-1', 101)")
        Sql(percorso, "INSERT INTO ""22"" (""1"", ""2"", ""3"", id) VALUES ('Fp22-1-1', 'Fp22-2-1', 'Fp22-3-1', 101)")
        Apri(percorso)
        Clicca(MDIParent1.TreeView1, Voce(3))
        Assert.IsTrue(Form9.Visible)
        Dim pdf As String = NuovoPercorso(".pdf")
        ' The print runs while the changed sheet files are in place; ConSchede writes the
        ' originals back afterwards.
        ConSchede(Parole("voce"), Sub() Assert.IsEmpty(Rispondi(Sub() MDIParent1.PrintToolStripButton.PerformClick(), pdf)))
        Dim relazione As String = Testo(pdf)
        ' The checklist line is expected to break after "Sollevamento con una", so only its start
        ' is looked for.
        For Each parte As String In {"Nome azione: Azione 6", "Nome azione: Azione 101", "sostanza1 sostanza2", "voce1 voce2",
                                     "nota1 nota2", "Condizioni per il metodo NIOSH non rispettate: , Sollevamento con una"}
            StringAssert.Contains(parte, relazione)
        Next
        ' Company data and the answer from sheet 6 must each appear exactly once, however many
        ' pages the report spans.
        Assert.AreEqual(1, Text.RegularExpressions.Regex.Matches(relazione, "Ragione sociale: Rossi srl").Count)
        Assert.AreEqual(1, Text.RegularExpressions.Regex.Matches(relazione, "Si usano sostanze pericolose\?: Sì").Count)
    End Sub

    <Test()> Public Sub AnnullataLaStampaNonScriveNulla()
        Apri(Valutazione("Cassa"))
        Dim prima As Integer = Directory.GetFiles(Cartella, "*.pdf").Length
        ' Answering the save dialog with Nothing cancels it: no PDF is added to Cartella and
        ' nothing is recorded in Aperti.
        Assert.IsEmpty(Rispondi(Sub() MDIParent1.PrintToolStripButton.PerformClick(), CType(Nothing, String)))
        Assert.AreEqual(prima, Directory.GetFiles(Cartella, "*.pdf").Length)
        Assert.AreEqual("", File.ReadAllText(Aperti))
        Dim pdf As String = NuovoPercorso(".pdf")
        ' A later print in the same session must still work.
        Rispondi(Sub() MDIParent1.PrintToolStripButton.PerformClick(), pdf)
        StringAssert.Contains("Nome azione: Cassa", Testo(pdf))
        Assert.IsTrue(Attendi(Function() File.ReadAllText(Aperti) = pdf & vbLf))
    End Sub

    <Test()> Public Sub GuidaChecklistInformazioniEdEsci()
        Prepara()
        Dim dialogo As New Action(Of Form)(Sub(f)
                                               Dim avvio As Form8 = DirectCast(f, Form8)
                                               avvio.Button3.PerformClick()
                                               avvio.Button5.PerformClick()
                                               avvio.Button1.PerformClick()
                                           End Sub)
        Rispondi(Sub() MDIParent1.Show(), dialogo, NuovoPercorso())
        MDIParent1.GuidaToolStripMenuItem.PerformClick()
        MDIParent1.GuidaToolStripMenuItem1.PerformClick()
        MDIParent1.HelpToolStripButton.PerformClick()
        MDIParent1.ChecklistToolStripMenuItem.PerformClick()
        Dim guida As String = Path.Combine(Application.StartupPath, "Guida_ERA_GDO_1.0.pdf")
        Dim checklist As String = Path.Combine(Application.StartupPath, "ERA_GDO_sopralluogo.pdf")
        ' Six opens are expected: two from the start dialog's buttons and four from the menus and
        ' the toolbar.
        Assert.IsTrue(Attendi(Function() File.ReadAllLines(Aperti).Length = 6))
        ' The lines are sorted because the test does not depend on the order in which the
        ' documents are opened.
        Assert.AreEqual({checklist, checklist, guida, guida, guida, guida}, File.ReadAllLines(Aperti).OrderBy(Function(l) l))
        Assert.That(File.Exists(guida) And File.Exists(checklist))

        Dim informazioni As AboutBox1 = Nothing
        Rispondi(Sub() MDIParent1.AboutToolStripMenuItem.PerformClick(),
                 New Action(Of Form)(Sub(f)
                                         informazioni = f
                                         f.Close()
                                     End Sub))
        StringAssert.Contains("Versione 1.0", informazioni.Label1.Text)
        Assert.IsNotNull(informazioni.PictureBox1.Image)
        Assert.IsNotNull(informazioni.PictureBox2.Image)

        Dim principale As MDIParent1 = MDIParent1
        ' principale keeps the instance, since after disposal the property would return a new
        ' form.
        principale.ExitToolStripMenuItem.PerformClick()
        Assert.IsTrue(principale.IsDisposed)
    End Sub
End Class
