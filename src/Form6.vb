''' <summary>
''' One sheet: the items of f&lt;formazioni&gt;-it.txt, with the answers saved in the row of table
''' formazioni whose id is ciclochiuso + 1. A tb item keeps its text, a cb item
''' "&lt;option&gt;--&lt;label&gt;", an op item the Name of the chosen option button, or "-".
''' </summary>
Public Class Form6
    ''' <summary>
    ''' Holds one input control per item number. Keys and Values of a Dictionary enumerate in the
    ''' same order, so the column list and the value list built from them on save line up.
    ''' </summary>
    Private ReadOnly campi As New Dictionary(Of Integer, Control)

    ''' <summary>
    ''' Each call gives a new, unopened connection to the file in nomefera, and the caller opens and
    ''' closes it.
    ''' </summary>
    Private Function Connessione() As OleDbConnection
        Return New OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera)
    End Function

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button1.Text = generale(3)
        Button2.Text = generale(50)
        Dim cn As OleDbConnection = Connessione()
        cn.Open()
        ' The table is named by the sheet number, and the row id is passed as a positional
        ' parameter.
        Dim comando As New OleDbCommand("SELECT * FROM " & formazioni & " where id = ?", cn)
        comando.Parameters.AddWithValue("?", ciclochiuso + 1)
        Dim riga As OleDbDataReader = comando.ExecuteReader()
        ' salvata is True only when this action already has a row in this sheet's table.
        Dim salvata As Boolean = riga.Read()
        cn.Close()
        Dim lettore As New IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & formazioni & "-it.txt", System.Text.Encoding.UTF8)
        Dim linea As String = lettore.ReadLine()
        While linea IsNot Nothing
            If linea <> "" Then
                ' class.item;question;kind--label1--label2...; item 0 is the heading
                Dim parti() As String = Split(linea, ";")
                ' The item number follows the dot, so "6.3" gives 3. A part that is not a number
                ' throws on conversion.
                Dim voce As Integer = Split(parti(0), ".")(1)
                ' The first part is the kind and the rest are option labels, so "cb--Sì--No" gives
                ' kind cb with options Sì and No.
                Dim risposte() As String = Split(parti(2), "--")
                If voce = 0 Then
                    Me.Text = parti(1)
                Else
                    ' A saved row gives the column named by the item number: item 3 reads column
                    ' "3".
                    Dim valore As String = If(salvata, riga(CStr(voce)).ToString(), "")
                    FlowLayoutPanel1.Controls.Add(New Label With {.AutoSize = True, .Text = parti(1)})
                    Dim campo As Control
                    If risposte(0) = "cb" Then
                        Dim lista As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
                        For k As Integer = 1 To UBound(risposte)
                            lista.Items.Add(risposte(k))
                        Next
                        ' Stored numbers are 1-based, so a saved "2--No" selects index 1. An empty
                        ' value selects the first option.
                        lista.SelectedIndex = If(valore = "", 0, CInt(Split(valore, "--")(0)) - 1)
                        campo = lista
                    ElseIf risposte(0) = "op" Then
                        campo = New FlowLayoutPanel With {.AutoSize = True}
                        For k As Integer = 1 To UBound(risposte)
                            ' The name encodes the sheet, item and option, so sheet 7, item 3,
                            ' option 2 gives "Fp7-3-2". That name is what gets saved, and
                            ' comparing against it restores the check.
                            Dim nome As String = "Fp" & formazioni & "-" & voce & "-" & k
                            campo.Controls.Add(New RadioButton With {.Name = nome, .Text = risposte(k), .AutoSize = True, .Checked = (nome = valore)})
                        Next
                    Else
                        ' Any kind other than cb or op becomes a text box.
                        campo = New TextBox With {.Width = 300, .Text = valore}
                    End If
                    campo.Margin = New Padding(3, 3, 3, 12)
                    ' Setting Parent appends the control to the panel right after its question
                    ' label.
                    campo.Parent = FlowLayoutPanel1
                    ' A repeated item number replaces the earlier entry here, but both controls
                    ' stay on the panel.
                    campi(voce) = campo
                End If
            End If
            linea = lettore.ReadLine()
        End While
        lettore.Close()
    End Sub

    Private Function Valore(ByVal campo As Control) As String
        ' The second option "No" gives "2--No", the form that the load code splits back apart.
        If TypeOf campo Is ComboBox Then Return CType(campo, ComboBox).SelectedIndex + 1 & "--" & campo.Text
        If TypeOf campo Is TextBox Then Return campo.Text
        ' An op item is a panel whose children are radio buttons. With none checked, the result is
        ' "-".
        For Each scelta As RadioButton In campo.Controls
            If scelta.Checked Then Return scelta.Name
        Next
        Return "-"
    End Function

    ' The update, else the insert, each given the same values in the same order; True when it inserted.
    Private Function Salva(ByVal cn As OleDbConnection, ByVal aggiorna As String, ByVal inserisci As String, ByVal valori As IEnumerable(Of Object)) As Boolean
        ' OleDb parameters are positional, so both commands get the same values in the same order.
        Dim comandi() As OleDbCommand = {New OleDbCommand(aggiorna, cn), New OleDbCommand(inserisci, cn)}
        For Each comando As OleDbCommand In comandi
            For Each v As Object In valori
                comando.Parameters.AddWithValue("?", v)
            Next
        Next
        ' Insert runs only when the update matched no row.
        If comandi(0).ExecuteNonQuery() > 0 Then Return False
        comandi(1).ExecuteNonQuery()
        Return True
    End Function

    ' Avanti: saves the row, and for sheets 6 to 13 its result in ergoazioni (the items answered,
    ' neither empty nor "-", of all its items), then goes on to the next sheet.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Column names are bare numbers, so they are bracketed.
        Dim colonne As IEnumerable(Of String) = campi.Keys.Select(Function(voce) "[" & voce & "]")
        Dim valori As List(Of Object) = campi.Values.Select(Function(campo) CObj(Valore(campo))).ToList()
        Dim cn As OleDbConnection = Connessione()
        cn.Open()
        ' With items 1 to 3 this gives "UPDATE t SET [1] = ?, [2] = ?, [3] = ? WHERE id = ?". The
        ' insert also puts id last, with Count + 1 placeholders.
        Dim nuova As Boolean = Salva(cn, "UPDATE " & formazioni & " SET " & String.Join(" = ?, ", colonne) & " = ? WHERE id = ?",
                                     "INSERT INTO " & formazioni & " (" & String.Join(", ", colonne) & ", id) VALUES (" & String.Join(", ", Enumerable.Repeat("?", campi.Count + 1)) & ")",
                                     valori.Concat({ciclochiuso + 1}))
        If formazioni >= 6 And formazioni <= 13 Then
            ' Sheets 6 to 13 map to entries 0 to 7.
            Dim colonna As String = grafici.raggiunti(formazioni - 6)
            Salva(cn, "UPDATE ergoazioni SET " & colonna & " = ?, t" & colonna & " = ? WHERE idazione = ? AND form = ?",
                  "INSERT INTO ergoazioni (" & colonna & ", t" & colonna & ", idazione, form) VALUES (?, ?, ?, ?)",
                  {valori.Where(Function(v) v <> "" And v <> "-").Count(), valori.Count, ciclochiuso + 1, CStr(formazioni)})
        End If
        cn.Close()
        ' Only a newly inserted sheet-5 row adds a tree node, keyed by the id and labelled with
        ' item 1, so sheet 5 needs an item 1.
        If formazioni = 5 And nuova Then
            Form5.TreeView1.Nodes.Add(CStr(ciclochiuso + 1), campi(1).Text)
            MDIParent1.aggiorna()
        End If
        ' Sheets 14 and 15 fall to Case Else and go on to the next sheet, while 13 and 16 to 21
        ' end the sequence in Form9.
        Select Case formazioni
            Case 22
                Form9.verini(Me.Text)
            Case 23
                Form9.verisi(Me.Text)
            Case 13, 16 To 21
                ' Clearing stosumetodi lets clicks in the main tree switch screens again.
                stosumetodi = 0
                Me.Close()
                Form9.Close()
                Form9.MdiParent = MDIParent1
                Form9.Show()
                Form9.Left = MDIParent1.Panel1.Width + 50
            Case Else
                formazioni = formazioni + 1
                Form5.cicloa()
        End Select
    End Sub

    ' Chiudi: leaves the sheet, so that the tree may switch screens again.
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        stosumetodi = 0
        Me.Close()
    End Sub
End Class
