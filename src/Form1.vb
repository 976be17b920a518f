''' <summary>
''' Builds a data-entry form from a per-language text file and saves what the user types to table 1
''' of a JET OLE DB database whose path is in nomefera. On load, creoelementi reads each file line,
''' adds a caption label to FlowLayoutPanel1 and a text box or combo box to FlowLayoutPanel2, and
''' fills text boxes from the table's first row when rows exist. Button2_Click later walks
''' FlowLayoutPanel2 in that same order, so a control's position among the inputs becomes the column
''' number it writes in the UPDATE or INSERT.
''' </summary>
Public Class Form1
    Public a(10000) As TreeNode
    ''' <summary>
    ''' These arrays are indexed by the number after the dot in each file line; with an upper bound
    ''' of 1000 they hold numbers 0 to 1000, and a larger number throws inside creoelementi's Try,
    ''' which shows the message and stops reading the file.
    ''' </summary>
    Public tb1(1000) As TextBox
    Public cb1(1000) As ComboBox
    Public lb1(1000) As Label
    Public textBox1(1000) As TextBox

    Private Sub Form1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.MdiParent = MDIParent1
        Button2.Text = generale(3)
        ' The window size comes from Button2's position, leaving 140 pixels past its left edge and
        ' 100 below its top.
        Me.Width = Button2.Left + 140
        Me.Height = Button2.Top + 100
        ' creoelementi opens the database outside its Try blocks, so a connection failure surfaces
        ' from this Load handler.
        creoelementi()

    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim a As Object
        Dim B As Object
        Dim c As Object
        Dim D As Object
        Dim FlowLayoutPanel0(100) As FlowLayoutPanel
        Dim stringaout(100) As String
        Dim val0 As Object
        Dim testo As String
        FlowLayoutPanel1.Height = 850

        Dim oggetto0 As String = ""

        Dim oggetto9 As Double
        Dim valore As Object
        Try
            ' Each line has the form name.number;caption;rest, split first on ';' and then the
            ' first field on '.'; a number that cannot convert to Double throws into the Catch
            ' below.
            Dim objReader8 As New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f1-it.txt", System.Text.Encoding.UTF8)
            Do
                testo = objReader8.ReadLine()
                ' ReadLine returns Nothing at end of file; VB compares Nothing as an empty string,
                ' so that last pass skips the body and the Loop Until test ends it.
                If testo <> "" Then
                    a = Split(testo, ";")
                    B = Split(a(0), ".")
                    c = B(0)
                    oggetto9 = B(1)
                    D = a(1)

                    ' The third field is split on '--': the first piece is the control type and
                    ' later pieces go to stringaout from index 1, e.g. 'cb--p--q' gives type 'cb',
                    ' stringaout(1) 'p' and stringaout(2) 'q'.
                    valore = Split(a(2), "--")

                    val0 = 0
                    For Each element In valore
                        If val0 = 0 Then
                            oggetto0 = element
                        Else
                            stringaout(val0) = element
                        End If
                        val0 = val0 + 1
                    Next
                    If oggetto9 > 0 Then

                        Dim tipo = oggetto0

                        If tipo = "tb" Then
                        End If
                        If tipo = "cb" Then
                            val0 = 0
                            For Each element In valore

                                If val0 = 0 Then
                                End If
                                val0 = val0 + 1
                            Next
                        End If
                    End If
                End If

            Loop Until testo Is Nothing
            objReader8.Close()


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' fine del file di impostazione

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim c
        Dim Control00 As System.Windows.Forms.Control
        Dim insertquery = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        Dim insert1 = "Insert into 1(1,2,3,4,5,6,7) values("
        Dim insert2 = "UPDATE 1 SET "
        Dim valori As New System.Collections.Generic.List(Of String)
        Dim w As Object
        c = 1

        ' Controls are visited in their order in FlowLayoutPanel2, which is the order creoelementi
        ' added them, so the c-th control maps to column [c]; only the first one must be
        ' non-empty.
        For Each Control00 In FlowLayoutPanel2.Controls

            'Raccolgo i valori

            If c = 1 Then

                If Control00.Text = "" Then
                    MsgBox("Nome valutazione Obbligatorio")
                    Exit Sub
                End If
                ' With three controls the commands become 'Insert into 1(1,2,3,4,5,6,7)
                ' values(?,?,?)' and 'UPDATE 1 SET  [1]= ?, [2]= ?, [3]= ?'; the INSERT lists
                ' seven columns, so its value count matches only when seven controls are present.
                insert1 = insert1 + "?"
                insert2 = insert2 & " [" & c & "]= ?"


            Else
                insert1 = insert1 + ",?"
                insert2 = insert2 & ", [" & c & "]= ?"

            End If
            valori.Add(Control00.Text)
            c = c + 1

            w = Len(Control00.Name)
        Next

        insert1 = insert1 + ")"
        insertquery = insertquery + nomefera
        Dim cn As New System.Data.OleDb.OleDbConnection(insertquery)

        cn.Open()
        Dim insert As New System.Data.OleDb.OleDbCommand(insert1, cn)
        Dim update As New System.Data.OleDb.OleDbCommand(insert2, cn)
        ' OLE DB binds '?' markers by position, not by name, so each value is added in control
        ' order to both commands.
        For Each v As String In valori
            insert.Parameters.AddWithValue("?", v)
            update.Parameters.AddWithValue("?", v)
        Next
        Try

            ' The UPDATE has no WHERE clause and so applies to every row; an affected count of
            ' exactly 1 ends the save, while any other count, such as 0 on an empty table, falls
            ' through to the INSERT.
            If update.ExecuteNonQuery = 1 Then
                cn.Close()
            Else
                insert.ExecuteNonQuery()

                cn.Close()
            End If
        Catch ex As Exception
            cn.Close()
            MsgBox(ex.Message)
        End Try

        ' Navigation runs even when saving failed: Form5 is placed beside MDIParent1's Panel1, the
        ' second child of the tree's first node is selected, and this form is hidden rather than
        ' closed, so its controls and arrays persist.
        Form5.MdiParent = MDIParent1
        Form5.Show()
        Form5.Top = 0
        Form5.Left = MDIParent1.Panel1.Width + 50
        MDIParent1.TreeView1.SelectedNode = MDIParent1.TreeView1.Nodes(0).Nodes(1)
        Me.Hide()
    End Sub

    Public Sub creoelementi()
        Dim select1 As System.Data.OleDb.OleDbCommand
        Dim testo2 As String
        Dim testo3, testo4, testo5
        Dim selectQuery2 = "Provider=Microsoft.JET.OLEDB.4.0;Data Source="
        selectQuery2 = selectQuery2 + nomefera
        Dim cn As New System.Data.OleDb.OleDbConnection(selectQuery2)

        cn.Open()

        ' The row count decides below whether text boxes are prefilled from the first row.
        Dim selectQuery = "SELECT COUNT(*) FROM 1"
        Dim select7 As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(selectQuery, cn)
        Dim recordCount = select7.ExecuteScalar()

        'Per visualizzare i valori se presenti
        Dim dataReader As OleDb.OleDbDataReader
        selectQuery = "SELECT * FROM 1"
        select1 = New System.Data.OleDb.OleDbCommand(selectQuery, cn)

        Try
            ' Read is called once, so only the first row is ever read; any error from the query or
            ' Read is ignored here.
            dataReader = select1.ExecuteReader
            Dim cont = 1
            dataReader.Read()

        Catch ex As Exception
        End Try


        Try
            Dim objReader8 As New System.IO.StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f1-it.txt", System.Text.Encoding.UTF8)
            Do
                testo2 = objReader8.ReadLine()
                ' Same end-of-file handling as in Button1_Click; blank lines are skipped too.
                If testo2 <> "" Then
                    testo3 = Split(testo2, ";")
                    testo4 = Split(testo3(0), ".")
                    testo5 = testo4(0)
                    ' The number after the dot selects the array slot and control name; 0 only
                    ' sets the form caption, a negative number creates nothing, and a non-integer
                    ' value throws into the Catch.
                    Dim oggetto10 As Integer = testo4(1)
                    Dim testo6 = testo3(1)
                    Dim testo7 = testo3(2)

                    If oggetto10 = 0 Then
                        Me.Text = testo6
                    End If

                    If oggetto10 > 0 Then
                        'richiamo l'oggetto : etichetta
                        lb1(oggetto10) = New System.Windows.Forms.Label
                        lb1(oggetto10).AutoSize = True
                        lb1(oggetto10).Height = 20

                        lb1(oggetto10).Padding = New System.Windows.Forms.Padding(3, 3, 3, 17)

                        lb1(oggetto10).Parent = FlowLayoutPanel1

                        lb1(oggetto10).Text = testo6

                        ' Labels are named l<n> and inputs F1-<n>, e.g. number 3 gives l3 and
                        ' F1-3.
                        lb1(oggetto10).Name = String.Format("l{0}", oggetto10)

                        ' The third field must equal exactly 'tb' or 'cb'; any other value yields
                        ' a label with no input, which moves every later input up one position in
                        ' FlowLayoutPanel2 and thus one column in Button2_Click.
                        If testo7 = "tb" Then

                            tb1(oggetto10) = New System.Windows.Forms.TextBox
                            tb1(oggetto10).Parent = FlowLayoutPanel2
                            tb1(oggetto10).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                            tb1(oggetto10).Name = String.Format("F1-{0}", oggetto10)
                            tb1(oggetto10).Width = 200
                            ' Input 1 always shows nomefera; inputs 2 and later, when the table
                            ' has rows, take column n-1 of the first row, e.g. F1-3 gets the
                            ' column at index 2.
                            If oggetto10 = 1 Then
                                tb1(oggetto10).Text = nomefera
                            End If

                            If recordCount > 0 Then
                                '****************************   modifiche in aggiornamento   ****************************
                                If oggetto10 = 1 Then
                                Else

                                    tb1(oggetto10).Text = dataReader.Item(oggetto10 - 1)

                                End If
                                '****************************   modifiche in aggiornamento   ****************************
                            End If

                        End If

                        ' Combo boxes get the same name pattern, width and margin as text boxes
                        ' but no items or stored value, so Button2_Click saves whatever text is
                        ' typed into them.
                        If testo7 = "cb" Then

                            cb1(oggetto10) = New System.Windows.Forms.ComboBox
                            cb1(oggetto10).Parent = FlowLayoutPanel2
                            cb1(oggetto10).Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
                            cb1(oggetto10).Name = String.Format("F1-{0}", oggetto10)
                            cb1(oggetto10).Width = 200
                        End If

                    End If
                End If

            Loop Until testo2 Is Nothing
            objReader8.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cn.Close()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

    End Sub
End Class
