''' <summary>Job 10: the charts of the actions.</summary>
<TestFixture()> Public Class GraficiTests

    Private Shared Function Righe() As IEnumerable(Of String)
        Return grafici.FlowLayoutPanel1.Controls.OfType(Of Label)().Select(Function(l) l.Text)
    End Function

    <Test()> Public Sub IGraficiMostranoLeBarreDiOgniAzioneDaForm9EDallAlbero()
        Dim percorso As String = Valutazione("Cassa", "Scaffali", "Magazzino")
        Sql(percorso, "INSERT INTO ergoazioni (idazione, form, sp, tsp) VALUES (1, '6', 3, 4)")
        Sql(percorso, "INSERT INTO ergoazioni (idazione, form, eas, teas) VALUES (1, '8', 1, 3)")
        Sql(percorso, "INSERT INTO ergoazioni (idazione, form, esec, tesec) VALUES (2, '13', 1, 2)")
        Apri(percorso)
        Dim attese() As String = {"Cassa", "Sostanze pericolose: 75%", "Azioni e sforzi: 33%", "Totale: 57%",
                                  "Scaffali", "Esecuzione del lavoro: 50%", "Totale: 50%", "Magazzino"}

        Clicca(MDIParent1.TreeView1, MDIParent1.TreeView1.Nodes(0).Nodes(3))
        Form9.Button2.PerformClick()
        Assert.IsTrue(grafici.Visible)
        Assert.AreEqual(attese, Righe())
        Assert.AreEqual({152, 68, 116, 102, 102}, grafici.FlowLayoutPanel1.Controls.OfType(Of Panel)().Select(Function(p) p.Width))

        grafici.Close()
        Clicca(MDIParent1.TreeView1, MDIParent1.TreeView1.Nodes(0).Nodes(4))
        Assert.IsTrue(grafici.Visible)
        Assert.AreEqual(attese, Righe())
    End Sub
End Class
