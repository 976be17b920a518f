''' <summary>Job 10: the charts of the actions, from the sheets as the user answers them.</summary>
<TestFixture()> Public Class GraficiTests

    ''' <summary>
    ''' The label texts of the charts come in panel order: an action heading, one line per area,
    ''' then the total.
    ''' </summary>
    Private Shared Function Righe() As IEnumerable(Of String)
        Return grafici.FlowLayoutPanel1.Controls.OfType(Of Label)().Select(Function(l) l.Text)
    End Function

    ' Answers the open sheet: the first option of every option item and, if asked, every text.
    Private Shared Sub Compila(ByVal conTesti As Boolean)
        ' Each option item is a nested panel whose first control is taken as a radio button, so
        ' the first option is picked.
        For Each gruppo As FlowLayoutPanel In Form6.FlowLayoutPanel1.Controls.OfType(Of FlowLayoutPanel)()
            CType(gruppo.Controls(0), RadioButton).Checked = True
        Next
        For Each testo As TextBox In Form6.FlowLayoutPanel1.Controls.OfType(Of TextBox)()
            testo.Text = If(conTesti, "Sì", "")
        Next
        Form6.Button1.PerformClick()
    End Sub

    <Test()> Public Sub IGraficiMostranoIRisultatiDelleSchedeDaForm9EDallAlbero()
        Dim percorso As String = Valutazione("Cassa", "Scaffali")
        Apri(percorso)
        Clicca(MDIParent1.TreeView1, Voce(2, 0))
        ' Only sheet 6 is answered with empty texts, so it alone is expected at 50%, with a total
        ' of 95%.
        Compila(False)
        For scheda As Integer = 7 To 13
            Compila(True)
        Next
        Form9.Button2.PerformClick()
        Assert.IsTrue(grafici.Visible)
        Assert.AreEqual({"Cassa", "Sostanze pericolose: 50%", "Ergonomia del posto di lavoro: 100%", "Azioni e sforzi: 100%",
                         "Movimentazione dei carichi: 100%", "Esposizione fisica: 100%", "Organizzazione del lavoro: 100%",
                         "Dispositivi di protezione: 100%", "Esecuzione del lavoro: 100%", "Totale: 95%", "Scaffali"}, Righe())
        ' Each bar width fits twice the percent plus two: 50% gives 102, 100% gives 202 and 95%
        ' gives 192.
        Assert.AreEqual({102, 202, 202, 202, 202, 202, 202, 202, 192}, grafici.FlowLayoutPanel1.Controls.OfType(Of Panel)().Select(Function(p) p.Width))

        grafici.Close()
        ' Answering sheet 6 again and closing it must update its ergoazioni row: still one row for
        ' form 6, and eight in all, one for each of sheets 6 to 13.
        Clicca(MDIParent1.TreeView1, Voce(2, 0))
        Compila(True)
        Form6.Button2.PerformClick()
        Clicca(MDIParent1.TreeView1, Voce(4))
        Assert.IsTrue(grafici.Visible)
        Assert.AreEqual({"Sostanze pericolose: 100%", "Totale: 100%"}, Righe().Where(Function(r) r.StartsWith("Sostanze") Or r.StartsWith("Totale")))
        Assert.AreEqual(1L, Leggi(percorso, "SELECT COUNT(*) FROM ergoazioni WHERE form = '6'"))
        Assert.AreEqual(8L, Leggi(percorso, "SELECT COUNT(*) FROM ergoazioni"))
    End Sub
End Class
