''' <summary>
''' What the tests share: a clean start of the program, assessment files made from its template,
''' direct reads and writes of such files, and answers to the modal windows that the program opens.
''' </summary>
Module Ambiente
    Public ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), "prove-valutazione")
    ' The shell's "open" for this process: a script that writes down what it was asked to open.
    Public ReadOnly Aperti As String = Path.Combine(Cartella, "aperti.txt")
    Public ReadOnly Lingua As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/Lingua"
    Private contatore As Integer

    Sub New()
        Directory.CreateDirectory(Cartella)
        Dim apri As String = Path.Combine(Cartella, "xdg-open")
        File.WriteAllText(apri, "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & Aperti & "'" & vbLf)
        Shell("chmod +x " & apri, AppWinStyle.Hide, True)
        Environment.SetEnvironmentVariable("PATH", Cartella & ":" & Environment.GetEnvironmentVariable("PATH"))
        My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Lingua"), Lingua, True)
    End Sub

    ''' <summary>
    ''' Every window of the program gone, the language chosen or not yet, and nothing opened so far.
    ''' </summary>
    Public Sub Prepara(Optional ByVal linguaScelta As Boolean = True)
        For Each finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
            finestra.Dispose()
        Next
        Dim forms As Object = Global.WindowsApplication1.My.MyProject.Forms
        For Each p As PropertyInfo In forms.GetType().GetProperties()
            If GetType(Form).IsAssignableFrom(p.PropertyType) Then p.SetValue(forms, Nothing)
        Next
        If linguaScelta Then File.WriteAllText(Lingua & "/setuplingue.txt", "it") Else File.Delete(Lingua & "/setuplingue.txt")
        File.WriteAllText(Aperti, "")
        nomefera = ""
        apertura = 0
        stosumetodi = 0
        ncicli = 0
    End Sub

    ''' <summary>The program started as a user starts it, with the file opened from the start dialog.</summary>
    Public Sub Apri(ByVal percorso As String)
        Prepara()
        Rispondi(Sub() MDIParent1.Show(), New Action(Of Form)(Sub(f) DirectCast(f, Form8).Button2.PerformClick()), percorso)
    End Sub

    ''' <summary>A new path for an assessment file, in the tests' folder.</summary>
    Public Function NuovoPercorso(Optional ByVal estensione As String = ".egd") As String
        contatore += 1
        Return Path.Combine(Cartella, "prova" & Now.Ticks & "-" & contatore & estensione)
    End Function

    ''' <summary>A copy of the program's template with the given actions (ids 1, 2, ...) in table 5.</summary>
    Public Function Valutazione(ParamArray azioni() As String) As String
        Dim percorso As String = NuovoPercorso()
        File.Copy(Path.Combine(Application.StartupPath, "db1.mdb"), percorso)
        For i As Integer = 0 To azioni.Length - 1
            Sql(percorso, "INSERT INTO ""5"" (id, ""1"", ""2"") VALUES (?, ?, ?)", i + 1, azioni(i), "Reparto " & (i + 1))
        Next
        Return percorso
    End Function

    Public Sub Sql(ByVal file As String, ByVal testo As String, ParamArray valori() As Object)
        Leggi(file, testo, valori)
    End Sub

    ''' <summary>Runs the statement on the file and gives the first cell of its result.</summary>
    Public Function Leggi(ByVal file As String, ByVal testo As String, ParamArray valori() As Object) As Object
        Using cn As New SqliteConnection("Data Source=" & file), comando As New SqliteCommand(testo, cn)
            cn.Open()
            For Each v As Object In valori
                comando.Parameters.Add(New SqliteParameter() With {.Value = v})
            Next
            Return comando.ExecuteScalar()
        End Using
    End Function

    Private Function Campo(ByVal oggetto As Object, ByVal nome As String) As Object
        Return oggetto.GetType().GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oggetto)
    End Function

    ''' <summary>
    ''' Runs azione while a timer answers the modal windows it opens. A message box is answered with
    ''' its first button and its text is given back; any other window takes the next answer: a path
    ''' is typed into a file dialog and accepted, Nothing cancels it, and an Action(Of Form) is run
    ''' on the window.
    ''' </summary>
    Public Function Rispondi(ByVal azione As Action, ParamArray risposte() As Object) As List(Of String)
        Dim messaggi As New List(Of String)
        Dim coda As New Queue(Of Object)(risposte)
        Dim ultima As Form = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim finestra As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                If finestra Is Nothing OrElse finestra Is ultima Then Return
                ultima = finestra
                If finestra.GetType().Name = "MessageBoxForm" Then
                    messaggi.Add(Campo(finestra, "msgbox_text"))
                    finestra.BeginInvoke(New Action(AddressOf CType(Campo(finestra, "buttons"), Button())(0).PerformClick))
                ElseIf coda.Count = 0 Then
                    messaggi.Add("finestra inattesa: " & finestra.Text)
                    finestra.Close()
                Else
                    Dim risposta As Object = coda.Dequeue()
                    If risposta Is Nothing Then
                        finestra.Close()
                    ElseIf TypeOf risposta Is String Then
                        finestra.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = risposta
                        finestra.BeginInvoke(New Action(AddressOf finestra.AcceptButton.PerformClick))
                    Else
                        finestra.BeginInvoke(risposta, finestra)
                    End If
                End If
            End Sub
        timer.Start()
        Try
            azione()
        Finally
            timer.Dispose()
        End Try
        Return messaggi
    End Function

    ''' <summary>A click on a node, as the mouse gives it.</summary>
    Public Sub Clicca(ByVal albero As TreeView, ByVal nodo As TreeNode)
        GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(albero, {New TreeNodeMouseClickEventArgs(nodo, MouseButtons.Left, 1, 0, 0)})
    End Sub

    ''' <summary>The node of the outline below its first root, by the index at each level.</summary>
    Public Function Voce(ByVal ParamArray indici() As Integer) As TreeNode
        Dim nodo As TreeNode = MDIParent1.TreeView1.Nodes(0)
        For Each i As Integer In indici
            nodo = nodo.Nodes(i)
        Next
        Return nodo
    End Function

    ''' <summary>Lets the program run its pending messages and timers until the condition holds.</summary>
    Public Function Attendi(ByVal condizione As Func(Of Boolean)) As Boolean
        Dim limite As Date = Now.AddSeconds(10)
        While Not condizione() AndAlso Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condizione()
    End Function
End Module
