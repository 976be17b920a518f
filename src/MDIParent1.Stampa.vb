' Builds the evaluation report as a PDF with sharpPDF from a Jet database whose tables are named
' by number, then asks where to save it and opens the saved file. The click handler works in four
' passes: form table 1 after a cover page, the list of workers in table 5, then for each worker
' the form tables 6 to 21, and last a bar-chart summary per action from the ergoazioni table.
' Question labels and answer lists come from per-language text files, one per form table, and each
' file line names the database column that holds its answer. One running y position, iazpdf, and
' one page counter, pagecont, are shared by all passes, and most page breaks write the page number
' on the old page before adding the new one.
Imports System.Data.OleDb
Imports System.IO
Imports System
Imports System.Text
Imports sharpPDF
Imports sharpPDF.Enumerators
Imports System.Drawing.Imaging
Imports System.Windows.Forms


Partial Public Class MDIParent1

    Private Sub StampaValutazioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StampaValutazioneToolStripMenuItem.Click
        Dim n As Object = 1
        Dim row(100) As FlowLayoutPanel
        Dim idmin As Object
        Dim i, spaziopdf, iazpdf As Integer
        Dim mdb3, selezione, selezionemin, selezionemaxmin As String
        Dim numfog As Object
        Dim zx As Object
        Dim idmax As Object
        Dim tx(100) As String
        ' The database path comes from nomefera. Three connections to the same file are made so
        ' that a reader over table 5 can stay open on one connection while per-row queries run on
        ' another.
        mdb3 = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera
        Dim ConnectionToClient3 As New OleDbConnection(mdb3)
        Dim ConnectionToClientmin3 As New OleDbConnection(mdb3)
        Dim ConnectionToClientmaxmin3 As New OleDbConnection(mdb3)

        ' Page 1 is the cover, with a logo and two lines of text from generale; every later pass
        ' adds its pages after it.
        Dim mydoc As Object = New pdfDocument("Eraph", "ME")
        Dim mypage As pdfPage = mydoc.addPage
        mydoc.addImageReference(My.Resources.loghi1, "loghi1")
        Dim logo1 As Elements.pdfImageReference = mydoc.getImageReference("loghi1")
        ' Coordinates are PDF points from the lower-left corner, so the running y value iazpdf
        ' moves down the page as it decreases; 750 is the top line for body text and 10 the footer
        ' line.
        mypage.addImage(logo1, 50, 700)
        Dim pagecont As Integer
        ' The two cover lines are placed at size 20, low on the page at y 300 and 270.
        mypage.addText(generale(136), 120, 300, mydoc.getFontReference(predefinedFont.csHelvetica), 20, pdfColor.Black)
        mypage.addText(generale(137), 140, 270, mydoc.getFontReference(predefinedFont.csHelvetica), 20, pdfColor.Black)
        Dim guida As Object
        ' Only table 1 is covered here. Table names are plain numbers and match the number in the
        ' language file f<x>-it.txt, so the same x picks both the data and its labels.
        For x = 1 To 1
            ConnectionToClient3.Open()
            selezione = "SELECT COUNT(*) FROM " & x
            Dim command3 As OleDbCommand = New OleDbCommand(selezione, ConnectionToClient3)
            zx = command3.ExecuteScalar()
            ' When table 1 has rows, the cover gets its page number and form 1 starts on a new
            ' page at y 750. When it has none, no page is added, and zx = 0 keeps every answer
            ' below from being read.
            If zx > 0 Then
                pagecont = pagecont + 1
                mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                mypage = mydoc.addPage
                iazpdf = 750
            End If
            selezione = "SELECT * FROM " & x
            Dim command5 As OleDbCommand = New OleDbCommand(selezione, ConnectionToClient3)
            Dim datareader3 As OleDbDataReader = command5.ExecuteReader
            ' Only the first row of table 1 is read, so every answer printed for form 1 comes from
            ' that row.
            datareader3.Read()
            selezionemin = ""
            numfog = ""
            ' Each line of the language file describes one printed item as order;question;answers,
            ' where order is a.b, b is the 1-based column of the answer, and a b of 0 marks a
            ' section heading.
            Dim strmin22222 As New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & x & "-it.txt", System.Text.Encoding.UTF8)
            ncontrolli4 = 0
            Dim controllo5 As String
            ' The loop runs once more after the last line. ReadLine then returns Nothing, which VB
            ' string comparison treats as equal to "", so nothing is printed but y still drops 20.
            Do
                controllo5 = strmin22222.ReadLine()
                Dim stringamin As String = ""
                If controllo5 <> "" Then
                    selezionemin = ""
                    ' For a line such as 2.3;Q;op--A--B, the order splits into 2 and 3, the
                    ' question is Q, and the answer part splits on -- into op, A and B. Column 3
                    ' becomes ordinal 2 in the reader, since ordinals count from 0.
                    Dim lineamin As Object = Split(controllo5, ";")
                    Dim ordinemin As Object = Split(lineamin(0), ".")
                    Dim idclasscmin As Object = ordinemin(0)
                    Dim idcodclasscmin As Integer = ordinemin(1)
                    Dim domandamin As Object = lineamin(1)
                    Dim rispostemin As Object = Split(lineamin(2), "--")
                    Dim valuemin As Object = 0
                    Dim idsceltomin As Object
                    ' The first piece is the control type code (tb, cb or op), and the remaining
                    ' pieces are the answer texts at index 1 and up. This lets an op answer index
                    ' read from the database line up with them directly.
                    For Each rimin In rispostemin
                        If valuemin = 0 Then
                            idsceltomin = rimin
                        Else
                            tx(valuemin) = rimin
                        End If
                        valuemin = valuemin + 1
                    Next
                    ' A heading drops 20 before printing and the loop end drops 20 more, so a
                    ' heading takes 40 points and a plain item 20.
                    If idcodclasscmin = 0 Then
                        spaziopdf = 10
                        iazpdf = iazpdf - 20

                        mypage.addText(domandamin, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelveticaBold), 10)
                    End If
                    ' Answers are read only when table 1 had rows, which also means the reader
                    ' sits on a row. Any other type code leaves selezionemin empty, so that line
                    ' prints nothing.
                    If idcodclasscmin > 0 Then
                        If idsceltomin = "tb" AndAlso zx > 0 Then
                            selezionemin = domandamin
                            numfog = datareader3(idcodclasscmin - 1)
                        End If
                        If idsceltomin = "cb" AndAlso zx > 0 Then
                            selezionemin = domandamin
                            ' A cb value is stored with -- between its parts, and the text after
                            ' the first -- is printed, so "3--X" prints X. A value without -- has
                            ' no piece 1, and with no Try here the indexing error ends the whole
                            ' handler.
                            numfog = Split(datareader3(idcodclasscmin - 1).ToString, "--")(1)
                        End If
                        If idsceltomin = "op" AndAlso zx > 0 Then
                            selezionemin = domandamin
                            ' A stored value of a single - means nothing was chosen, and numfog is
                            ' then not set on this line.
                            If datareader3(idcodclasscmin - 1).ToString <> "-" Then
                                ' An op value has three dash-separated parts, and the third is the
                                ' index of the chosen answer in rispostemin. With answers
                                ' op--A--B, a stored 1-4-2 gives index 2 and prints B.
                                Dim rispfin As Object = Split(datareader3(idcodclasscmin - 1).ToString, "-")(2)
                                numfog = rispostemin(rispfin)
                            End If
                        End If
                    End If
                    ' Only items that matched a type code print, as "question: answer" at size 8
                    ' on the current y.
                    If selezionemin <> "" Then
                        stringamin = selezionemin & ": " & numfog
                        mypage.addText(stringamin, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    End If
                End If
                ' Every line, blank ones included, moves y down 20, so blank lines in the language
                ' file leave gaps in the PDF.
                spaziopdf = 10
                iazpdf = iazpdf - 20
            Loop Until controllo5 Is Nothing
            strmin22222.Close()
            ConnectionToClient3.Close()
        Next
        ' The worker list reuses ConnectionToClient3 after the form 1 loop has closed it.
        ConnectionToClient3.Open()
        selezionemin = "SELECT COUNT(*) FROM 5"
        Dim commandmin33 As OleDbCommand = New OleDbCommand(selezionemin, ConnectionToClient3)
        zx = commandmin33.ExecuteScalar()
        ' The page-break rule is the same as for form 1: the old page gets its number, then a new
        ' page starts at 750 when table 5 has rows.
        If zx > 0 Then
            pagecont = pagecont + 1
            mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
            mypage = mydoc.addPage
            iazpdf = 750
        End If
        selezionemin = "SELECT * FROM 5 order by id asc"
        Dim comandomin1 As OleDbCommand = New OleDbCommand(selezionemin, ConnectionToClient3)
        Dim datareadermin1 As OleDbDataReader = comandomin1.ExecuteReader
        spaziopdf = 10
        iazpdf = iazpdf - 20
        ' The worker list heading is bold at size 10, 20 points below the previous position.
        mypage.addText(generale(8), spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelveticaBold), 10)
        ' Each worker takes 140 points: five 20-point steps and a 40-point gap. Below 130 the page
        ' gets its number and the next worker starts a new page at 750.
        Do While datareadermin1.Read = True
            If iazpdf < 130 Then
                pagecont = pagecont + 1
                mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                mypage = mydoc.addPage
                iazpdf = 750
            End If
            spaziopdf = 10
            iazpdf = iazpdf - 20

            selezionemin = ""
            numfog = ""
            ' Columns are taken by ordinal. Column 0 prints with generale(9), 1 with generale(10),
            ' 2 with generale(11), and 4 and 5 joined by a space with generale(12); column 3 is
            ' not printed.
            idmin = datareadermin1(0)
            mypage.addText(generale(9) & ": " & idmin, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)

            spaziopdf = 10
            iazpdf = iazpdf - 20
            Dim datamin As Object = datareadermin1(1)
            mypage.addText(generale(10) & ": " & datamin, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)

            spaziopdf = 10
            iazpdf = iazpdf - 20
            Dim nominin As Object = datareadermin1(2)
            mypage.addText(generale(11) & ": " & nominin, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)

            spaziopdf = 10
            iazpdf = iazpdf - 20
            Dim eta As String = datareadermin1(4) & " " & datareadermin1(5)
            mypage.addText(generale(12) & ": " & eta, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)

            spaziopdf = 10
            iazpdf = iazpdf - 20
            spaziopdf = 10
            iazpdf = iazpdf - 40
        Loop
        ConnectionToClient3.Close()

        ' The second connection keeps the table 5 reader open while ConnectionToClient3 runs the
        ' per-worker lookups in tables 14 to 16.
        ConnectionToClientmaxmin3.Open()
        selezionemaxmin = "SELECT * FROM 5 order by id asc"
        Dim comandomaxmin2 As OleDbCommand = New OleDbCommand(selezionemaxmin, ConnectionToClientmaxmin3)
        Dim datareadermaxmin1 As OleDbDataReader = comandomaxmin2.ExecuteReader
        Dim sceltamax(1000) As Integer
        ConnectionToClient3.Open()
        ' First pass over the workers. It adds the fine column of tables 14, 15 and 16 into
        ' sceltamax, indexed by worker id, before any of those forms is printed. A missing row or
        ' a fine value that cannot be added throws inside the Try, so that table adds nothing.
        ' sceltamax has slots 0 to 1000, as the per-action arrays of Module1.
        Do While datareadermaxmin1.Read = True
            Dim ql As Object = 0
            Dim qll As Object = 0
            Dim vari As Object = 0
            For h = 14 To 16
                Try
                    selezione = "SELECT * FROM " & h & " where id = ?"
                    Dim command2 As OleDbCommand = New OleDbCommand(selezione, ConnectionToClient3)
                    ' OleDb matches ? placeholders by position, so the parameter name given here
                    ' has no effect.
                    command2.Parameters.AddWithValue("?", datareadermaxmin1("id"))
                    Dim dataread2 As OleDbDataReader = command2.ExecuteReader
                    dataread2.Read()
                    ' If fine is 1 in each of tables 14, 15 and 16 for a worker, the slot ends at
                    ' 3, the value the print gate below checks for. An id above 1000 falls outside
                    ' the array and is caught like a missing row.
                    sceltamax(datareadermaxmin1("id")) = dataread2("fine") + sceltamax(datareadermaxmin1("id"))
                Catch ex As Exception

                End Try
            Next

        Loop
        ConnectionToClientmaxmin3.Close()
        ConnectionToClient3.Close()
        ' The worker table is read again from the top for the detailed forms, on a new command
        ' over the reopened connection.
        ConnectionToClientmaxmin3.Open()
        selezionemaxmin = "SELECT * FROM " & 5 & " order by id asc"
        Dim comandomaxmin3 As OleDbCommand = New OleDbCommand(selezionemaxmin, ConnectionToClientmaxmin3)
        Dim datareadermaxmin3 As OleDbDataReader = comandomaxmin3.ExecuteReader
        ' q1 and q2 start at 0 for each worker and are set only when tables 17 and 18 are reached,
        ' so they cannot affect the earlier tables of the same worker.
        Do While datareadermaxmin3.Read = True
            Dim q1 As Object = 0
            Dim q2 As Object = 0
            ' Tables 6 to 21 are visited in order for each worker, with ConnectionToClient3 opened
            ' and closed on each pass. The order matters because q1, q2 and the sceltamax slot
            ' change as the loop advances.
            For i = 6 To 21
                ConnectionToClient3.Open()
                selezione = "SELECT COUNT(*) FROM " & i & " where id = ?"
                Dim command3 As OleDbCommand = New OleDbCommand(selezione, ConnectionToClient3)
                command3.Parameters.AddWithValue("?", datareadermaxmin3("id"))
                zx = command3.ExecuteScalar()
                ' Each table that has a row for this worker starts on a new page, after the old
                ' page gets its number. zx also guards the answer lookups below, since it exceeds
                ' 0 only when Read has a row to land on.
                If zx > 0 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 750
                End If
                selezione = "SELECT * FROM " & i & " where id = ?"
                Dim command5 As OleDbCommand = New OleDbCommand(selezione, ConnectionToClient3)
                command5.Parameters.AddWithValue("?", datareadermaxmin3("id"))
                Dim dataread5 As OleDbDataReader = command5.ExecuteReader
                dataread5.Read()

                ' For tables 17 and 18 the fine value becomes q1 or q2. A missing row makes the
                ' column read throw, and the flag stays "0".
                If i > 16 Then

                    If i = 17 Then
                        q1 = "0"
                        Try
                            q1 = dataread5("fine")
                        Catch ex11 As Exception
                            q1 = "0"
                        End Try
                    End If
                    If i = 18 Then
                        q2 = "0"

                        Try
                            q2 = dataread5("fine")
                        Catch ex12 As Exception
                            q2 = "0"
                        End Try
                    End If
                    If i = 19 Then
                        Try
                            Dim q3 As Object = dataread5("fine")
                        Catch ex13 As Exception

                        End Try
                    End If
                    If i = 20 Then
                        Try
                            Dim q3 As Object = dataread5("fine")
                        Catch ex14 As Exception

                        End Try

                    End If
                    If i = 21 Then
                        Try
                            Dim q3 As Object = dataread5("fine")
                        Catch ex14 As Exception

                        End Try
                    End If
                End If
                Dim selezionem As String = ""
                Dim numfogm As Object = ""
                ' Labels for table i come from f<i>-it.txt, in the same order;question;answers
                ' format as form 1.
                Dim strm22 As New StreamReader(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Lingua\" & variabilelingua & "\f" & i & "-it.txt", System.Text.Encoding.UTF8)
                ncontrolli4 = 0
                Dim controllom As String
                Do
                    controllom = strm22.ReadLine()
                    If controllom <> "" Then
                        selezionem = ""
                        numfogm = ""
                        Dim linea3 As Object = Split(controllom, ";")
                        Dim ordine2 As Object = Split(linea3(0), ".")
                        Dim idclassc As Object = ordine2(0)
                        Dim idcodclassc As Integer = ordine2(1)
                        Dim domandam As Object = linea3(1)
                        Dim rispostem As Object = Split(linea3(2), "--")
                        Dim valuem As Object = 0
                        Dim idsceltomm As Object
                        For Each rim In rispostem
                            If valuem = 0 Then
                                idsceltomm = rim
                            Else

                                tx(valuem) = rim

                            End If
                            valuem = valuem + 1
                        Next
                        ' Section headings print for every table whatever the gate below decides,
                        ' with the worker's column named 1 from table 5 appended.
                        If idcodclassc = 0 Then
                            spaziopdf = 10
                            iazpdf = iazpdf - 20

                            mypage.addText(domandam & " " & datareadermaxmin3("1"), spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelveticaBold), 10)
                            ' Under the headings of tables 14 and 15, risulta runs for this worker
                            ' id, and the text it leaves in risultatoocrad or risultatoocras is
                            ' printed at size 7, 10 points lower.
                            If i = 14 Then
                                spaziopdf = 10
                                iazpdf = iazpdf - 10
                                risulta(datareadermaxmin3("id"))
                                mypage.addText(risultatoocrad, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                            End If
                            If i = 15 Then
                                spaziopdf = 10
                                iazpdf = iazpdf - 10
                                risulta(datareadermaxmin3("id"))
                                mypage.addText(risultatoocras, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                            End If
                            Dim stringrisultnios As String = ""


                            If i = 17 Then

                                ' A result over 150 characters must have at least 11 words, since
                                ' words 0 to 10 are read with no bounds check.
                                risulta(datareadermaxmin3("id"))
                                stringrisultnios = risultatoniosh

                                ' Results longer than 150 characters are split on spaces. Words 0
                                ' to 10 go on one line at size 8, and the words from 11 on go on
                                ' the next line at size 9.
                                If Len(stringrisultnios) > 150 Then

                                    spaziopdf = 10
                                    iazpdf = iazpdf - 10
                                    Dim arrdnios As Object
                                    arrdnios = Split(stringrisultnios, " ")
                                    Dim iappnios As Integer
                                    stringrisultnios = ""
                                    For iappnios = 0 To 10
                                        stringrisultnios = stringrisultnios & arrdnios(iappnios) & " "
                                    Next
                                    mypage.addText(stringrisultnios & " ", spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)

                                    stringrisultnios = ""
                                    For iappnios = 11 To UBound(arrdnios)
                                        stringrisultnios = stringrisultnios & arrdnios(iappnios) & " "
                                    Next

                                End If
                                ' A result of 150 characters or fewer is printed whole here; a
                                ' longer one reaches this line as its remaining words.
                                spaziopdf = 10
                                iazpdf = iazpdf - 10

                                mypage.addText(stringrisultnios, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 9)

                            End If


                            Dim stringrisultlm As String = ""


                            If i = 18 Then

                                ' Table 18 follows the same pattern, but the first line takes
                                ' words 0 to 15. At least 16 words are needed once the result
                                ' exceeds 150 characters.
                                risulta(datareadermaxmin3("id"))
                                stringrisultlm = risultatolm

                                If Len(stringrisultlm) > 150 Then

                                    spaziopdf = 10
                                    iazpdf = iazpdf - 10
                                    Dim arrdlm As Object
                                    arrdlm = Split(stringrisultlm, " ")
                                    Dim iapplm As Integer
                                    stringrisultlm = ""
                                    For iapplm = 0 To 15
                                        stringrisultlm = stringrisultlm & arrdlm(iapplm) & " "
                                    Next
                                    mypage.addText(stringrisultlm & " ", spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)

                                    stringrisultlm = ""
                                    For iapplm = 16 To UBound(arrdlm)
                                        stringrisultlm = stringrisultlm & arrdlm(iapplm) & " "
                                    Next

                                End If
                                spaziopdf = 10
                                iazpdf = iazpdf - 10

                                mypage.addText(stringrisultlm, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 9)

                            End If
                            Dim stringrisultsit As String = ""


                            ' Tables 19, 20 and 21 print their result on one line at size 9, with
                            ' no splitting.
                            If i = 19 Then

                                spaziopdf = 10
                                iazpdf = iazpdf - 10

                                risulta(datareadermaxmin3("id"))
                                stringrisultsit = risultatosit
                                mypage.addText(stringrisultsit, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 9)
                            End If

                            Dim stringrisultha As String = ""


                            If i = 20 Then

                                spaziopdf = 10
                                iazpdf = iazpdf - 10

                                risulta(datareadermaxmin3("id"))
                                stringrisultha = risultatoha
                                mypage.addText(stringrisultha, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 9)
                            End If
                            Dim stringrisultru As String = ""


                            If i = 21 Then

                                spaziopdf = 10
                                iazpdf = iazpdf - 10

                                risulta(datareadermaxmin3("id"))
                                stringrisultru = risultatoru
                                mypage.addText(stringrisultru, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 9)
                            End If
                        End If
                        ' Answers are printed only through this gate, and tables 6 to 13 always
                        ' pass it. For tables 14 to 16, q1 and q2 are still 0, so only a fine sum
                        ' of 3 in sceltamax lets them through. After table 16 the slot is reset to
                        ' 0. Table 17 then passes when its own fine is 1, and tables 18 to 21 pass
                        ' when either flag is 1. With fine 1 in table 17 and 0 in table 18, tables
                        ' 17 to 21 all print.
                        If i <= 13 OrElse q2 = "1" OrElse q1 = "1" OrElse sceltamax(datareadermaxmin3("id")) = 3 Then
                            If idcodclassc > 0 Then
                                ' Fields are read as in form 1, except that the op lookup sits in
                                ' a Try, so a bad stored value or index leaves numfogm empty
                                ' instead of ending the handler.
                                If idsceltomm = "tb" AndAlso zx > 0 Then
                                    selezionem = domandam
                                    numfogm = dataread5(idcodclassc - 1)
                                End If
                                If idsceltomm = "cb" AndAlso zx > 0 Then
                                    selezionem = domandam
                                    numfogm = Split(dataread5(idcodclassc - 1).ToString, "--")(1)
                                End If
                                If idsceltomm = "op" AndAlso zx > 0 Then
                                    selezionem = domandam
                                    If dataread5(idcodclassc - 1).ToString <> "-" Then
                                        Try
                                            numfogm = ""
                                            Dim rispfinm As Object
                                            rispfinm = Split(dataread5(idcodclassc - 1).ToString, "-")(2)
                                            numfogm = rispostem(rispfinm)
                                        Catch exrf As Exception
                                        End Try
                                    End If
                                End If
                            End If
                            spaziopdf = 10
                            ' Each gated line drops 20, and below 50 the page is numbered and a
                            ' new one starts at 750. The long-text layout below can still take up
                            ' to 30 more points after this check.
                            iazpdf = iazpdf - 20
                            If iazpdf < 50 Then
                                pagecont = pagecont + 1
                                mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                                mypage = mydoc.addPage
                                iazpdf = 750
                            End If
                            ' When question and answer together exceed 160 characters, they are
                            ' spread over several lines. A question over 150 characters is split
                            ' after word 10, and so is a long answer. Otherwise the question
                            ' stands alone, and an answer over 150 characters is split after word
                            ' 15. Words are counted from 0.
                            If Len(selezionem & ": " & numfogm) > 160 Then

                                If Len(selezionem) > 150 Then


                                    Dim arrd As Object
                                    arrd = Split(selezionem, " ")
                                    Dim iapp As Integer
                                    selezionem = ""
                                    ' Words 0 to 10 of the question are read with no bounds check,
                                    ' so a question over 150 characters must have at least 11
                                    ' words.
                                    For iapp = 0 To 10
                                        selezionem = selezionem & arrd(iapp) & " "
                                    Next

                                    mypage.addText(" - " & selezionem & " ", spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                                    selezionem = ""
                                    For iapp = 11 To UBound(arrd)
                                        selezionem = selezionem & arrd(iapp) & " "
                                    Next
                                    spaziopdf = 10
                                    iazpdf = iazpdf - 10
                                    mypage.addText(selezionem & ": ", spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                                    spaziopdf = 10
                                    iazpdf = iazpdf - 10

                                    ' A long answer under a long question is split the same way,
                                    ' after word 10.
                                    If Len(numfogm) > 150 Then


                                        Dim arrdd As Object
                                        arrdd = Split(numfogm, " ")
                                        Dim iapp5 As Integer
                                        numfogm = ""
                                        For iapp5 = 0 To 10
                                            numfogm = numfogm & arrdd(iapp5) & " "
                                        Next

                                        mypage.addText(numfogm & " ", spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                                        numfogm = ""
                                        For iapp5 = 11 To UBound(arrdd)
                                            numfogm = numfogm & arrdd(iapp5) & " "
                                        Next
                                        spaziopdf = 10
                                        iazpdf = iazpdf - 10
                                    End If
                                    ' This prints either the whole answer or the words after the
                                    ' split, 10 points lower than the first part.
                                    mypage.addText(numfogm, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                                Else

                                    spaziopdf = 10
                                    iazpdf = iazpdf - 10
                                    mypage.addText(" - " & selezionem & ": ", spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                                    If Len(numfogm) > 150 Then


                                        Dim arrdd As Object
                                        arrdd = Split(numfogm, " ")
                                        Dim iapp5 As Integer
                                        numfogm = ""
                                        ' Here the answer is split after word 15, so a long answer
                                        ' must have at least 16 words.
                                        For iapp5 = 0 To 15
                                            numfogm = numfogm & arrdd(iapp5) & " "
                                        Next
                                        spaziopdf = 10
                                        iazpdf = iazpdf - 10
                                        mypage.addText(numfogm & " ", spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                                        numfogm = ""
                                        For iapp5 = 16 To UBound(arrdd)
                                            numfogm = numfogm & arrdd(iapp5) & " "
                                        Next
                                    End If
                                    spaziopdf = 10
                                    iazpdf = iazpdf - 10
                                    mypage.addText(numfogm, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                                End If
                            Else
                                ' In the short case, question and answer share one line. Lines
                                ' whose type code matched nothing have an empty question and print
                                ' nothing, though y has already dropped 20.
                                If selezionem <> "" Then
                                    mypage.addText(" - " & selezionem & ": " & numfogm, spaziopdf, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 8)

                                End If
                            End If
                            guida = guida + 1
                        End If
                    End If
                Loop Until controllom Is Nothing
                strm22.Close()
                ConnectionToClient3.Close()
                ' Clearing the slot after table 16 keeps a sum of 3 from opening tables 17 to 21,
                ' which then depend only on q1 and q2.
                If i = 16 Then
                    sceltamax(datareadermaxmin3("id")) = 0
                End If

                ' After table 13, a new page is started only when table 14 is empty for all
                ' workers. That page gets no page number, and the counter does not increase.
                If i = 13 Then
                    selezionemaxmin = "SELECT COUNT(*) FROM 14"
                    ConnectionToClient3.Open()
                    Dim commandoz As OleDbCommand = New OleDbCommand(selezionemaxmin, ConnectionToClient3)
                    zx = commandoz.ExecuteScalar()
                    If zx = 0 Then
                        mypage = mydoc.addPage
                        iazpdf = 750
                    End If

                    ConnectionToClient3.Close()
                End If
            Next
        Loop
        ' The last detail page gets its number, and the action summary starts on a new page.
        ConnectionToClientmaxmin3.Close()
        pagecont = pagecont + 1
        mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
        mypage = mydoc.addPage
        iazpdf = 750


        mypage.addText(generale(13), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelveticaBold), 10)
        mdb3 = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera
        ' A new connection object is made on the same file for the summary reader, while
        ' ConnectionToClientmin3 serves the ergoazioni lookups.
        ConnectionToClient3 = New OleDbConnection(mdb3)
        ' The resource _1 is drawn over and over as the segments of each bar.
        mydoc.addImageReference(My.Resources._1, "_1")
        Dim logo123 As Elements.pdfImageReference = mydoc.getImageReference("_1")
        zx = 0
        ConnectionToClient3.Open()
        Dim comandos As OleDbCommand = New OleDbCommand("SELECT * FROM 5 order by id asc", ConnectionToClient3)
        Dim datareader2 As OleDbDataReader
        ' toteas and totea keep summing across all the forms of one action until the overall bar
        ' resets them.
        Dim perc, toteas, totea, percbarra5 As Object
        ' An exception outside the per-form Try blocks ends the whole summary loop silently. The
        ' PDF is still offered for saving with whatever was drawn so far.
        Try

            datareader2 = comandos.ExecuteReader
            Do While datareader2.Read = True
                ' Column 1 of table 5 labels the action, and id matches idazione in ergoazioni.
                Dim num As Object = datareader2("1")
                Dim id2 As Object = datareader2("id")
                Dim barrayid1 As Object = 0
                ConnectionToClientmin3.Open()
                ' Forms 6 to 13 each give one bar from a column pair, total then score: 6 tsp and
                ' sp, 7 tep and ep, 8 teas and eas, 9 teaa and eaa, 10 tef and ef, 11 teo and eo,
                ' 12 tdpi and dpi, 13 tesec and esec. Every form block repeats the same steps:
                ' open, query, draw, close, then a page check.
                Dim comando11 As OleDbCommand = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='6'", ConnectionToClientmin3)
                comando11.Parameters.AddWithValue("?", id2)
                Try
                    Dim datareader6 As OleDbDataReader = comando11.ExecuteReader()
                    ' If the action has no row for this form, Read returns false and the first
                    ' column read throws. The Catch then skips the whole block, and nothing for
                    ' that form is printed.
                    datareader6.Read()
                    ' Summary pages break below 70 and restart at 700, lower than the 750 used by
                    ' the earlier sections.
                    If iazpdf < 70 Then
                        pagecont = pagecont + 1
                        mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                        mypage = mydoc.addPage
                        iazpdf = 700
                    End If
                    ' The bar length is the score as a percentage of the total: tsp 8 and sp 6
                    ' give a perc of 12.5 and a bar of 75. Math.Round with 0 digits rounds halves
                    ' to the even number, so 62.5 becomes 62.
                    perc = 100 / datareader6("tsp")
                    Dim percbarra1 As Object = Math.Round(perc * datareader6("sp"), 0)
                    ' Every form row adds all eight of its total columns to toteas and all eight
                    ' score columns to totea, not only the pair its own bar uses. If this line or
                    ' the next throws, the bar is not drawn, but any sum already assigned stays.
                    toteas = toteas + datareader6("tsp") + datareader6("tep") + datareader6("teas") + datareader6("teaa") + datareader6("tef") + datareader6("teo") + datareader6("tdpi") + datareader6("tesec")
                    totea = totea + datareader6("sp") + datareader6("ep") + datareader6("eas") + datareader6("eaa") + datareader6("ef") + datareader6("eo") + datareader6("dpi") + datareader6("esec")
                    iazpdf = iazpdf - 25
                    mypage.addText("Azione: " & num, 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelveticaBold), 10)
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    mypage.addText(generale(15), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                    spaziopdf = 10
                    iazpdf = iazpdf - 25
                    ' One segment image goes every 2 points from x 10 to 2 × percentage + 10, so
                    ' 75% draws 76 segments ending at x 160. The loop runs at least once even at
                    ' 0%, which sets barrayid1 and idmax.
                    For Aap As Object = 10 To percbarra1 * 2 + 10 Step 2
                        barrayid1 = 1
                        mypage.addImage(logo123, Aap, iazpdf)
                        idmax = Aap

                    Next Aap

                    ' The percentage label sits 10 points right of the last segment, at x 170 for
                    ' 75%.
                    mypage.addText(percbarra1 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)


                Catch exmax As Exception
                End Try

                ConnectionToClientmin3.Close()

                ' The page check runs again between forms, so it also applies when the previous
                ' form was skipped.
                If iazpdf < 70 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 700
                End If


                ConnectionToClientmin3.Open()
                Dim comando12 As OleDbCommand = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='7'", ConnectionToClientmin3)
                comando12.Parameters.AddWithValue("?", id2)

                Try

                    Dim datareader22 As OleDbDataReader = comando12.ExecuteReader()
                    datareader22.Read()
                    perc = 100 / datareader22("tep")

                    Dim percbarra2 As Object = Math.Round(perc * datareader22("ep"), 0)

                    toteas = toteas + datareader22("tsp") + datareader22("tep") + datareader22("teas") + datareader22("teaa") + datareader22("tef") + datareader22("teo") + datareader22("tdpi") + datareader22("tesec")
                    totea = totea + datareader22("sp") + datareader22("ep") + datareader22("eas") + datareader22("eaa") + datareader22("ef") + datareader22("eo") + datareader22("dpi") + datareader22("esec")
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    mypage.addText(generale(16), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    For Aap As Object = 10 To percbarra2 * 2 + 10 Step 2
                        barrayid1 = 1
                        mypage.addImage(logo123, Aap, iazpdf)
                        idmax = Aap
                    Next Aap

                    mypage.addText(percbarra2 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                Catch exmax As Exception

                End Try

                ConnectionToClientmin3.Close()

                If iazpdf < 70 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 700
                End If

                ConnectionToClientmin3.Open()

                Dim comando13 As OleDbCommand = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='8'", ConnectionToClientmin3)
                comando13.Parameters.AddWithValue("?", id2)
                Try
                    Dim datareader23 As OleDbDataReader = comando13.ExecuteReader()
                    datareader23.Read()

                    perc = 100 / datareader23("teas")

                    Dim percbarra3 As Object = Math.Round(perc * datareader23("eas"), 0)

                    toteas = toteas + datareader23("tsp") + datareader23("tep") + datareader23("teas") + datareader23("teaa") + datareader23("tef") + datareader23("teo") + datareader23("tdpi") + datareader23("tesec")
                    totea = totea + datareader23("sp") + datareader23("ep") + datareader23("eas") + datareader23("eaa") + datareader23("ef") + datareader23("eo") + datareader23("dpi") + datareader23("esec")
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    mypage.addText(generale(17), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    For Aap As Object = 10 To percbarra3 * 2 + 10 Step 2
                        barrayid1 = 1
                        mypage.addImage(logo123, Aap, iazpdf)
                        idmax = Aap
                    Next Aap
                    mypage.addText(percbarra3 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                Catch exmax As Exception

                End Try

                ConnectionToClientmin3.Close()

                If iazpdf < 70 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 700
                End If

                ConnectionToClientmin3.Open()

                Dim comando14 As OleDbCommand = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='9'", ConnectionToClientmin3)
                comando14.Parameters.AddWithValue("?", id2)
                Try
                    Dim datareader24 As OleDbDataReader = comando14.ExecuteReader()
                    datareader24.Read()
                    perc = 100 / datareader24("teaa")
                    Dim percbarra4 As Object = Math.Round(perc * datareader24("eaa"), 0)
                    toteas = toteas + datareader24("tsp") + datareader24("tep") + datareader24("teas") + datareader24("teaa") + datareader24("tef") + datareader24("teo") + datareader24("tdpi") + datareader24("tesec")
                    totea = totea + datareader24("sp") + datareader24("ep") + datareader24("eas") + datareader24("eaa") + datareader24("ef") + datareader24("eo") + datareader24("dpi") + datareader24("esec")
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    mypage.addText(generale(18), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    For Aap As Object = 10 To percbarra4 * 2 + 10 Step 2
                        barrayid1 = 1
                        mypage.addImage(logo123, Aap, iazpdf)
                        idmax = Aap
                    Next Aap
                    mypage.addText(percbarra4 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                Catch exmax As Exception

                End Try

                ConnectionToClientmin3.Close()
                If iazpdf < 70 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 700
                End If
                ConnectionToClientmin3.Open()

                Dim comando15 As OleDbCommand = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='10'", ConnectionToClientmin3)
                comando15.Parameters.AddWithValue("?", id2)
                Try
                    Dim datareader25 As OleDbDataReader = comando15.ExecuteReader()
                    datareader25.Read()
                    perc = 100 / datareader25("tef")
                    Dim percbarra22222 As Object = Math.Round(perc * datareader25("ef"), 0)
                    toteas = toteas + datareader25("tsp") + datareader25("tep") + datareader25("teas") + datareader25("teaa") + datareader25("tef") + datareader25("teo") + datareader25("tdpi") + datareader25("tesec")
                    totea = totea + datareader25("sp") + datareader25("ep") + datareader25("eas") + datareader25("eaa") + datareader25("ef") + datareader25("eo") + datareader25("dpi") + datareader25("esec")

                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    mypage.addText(generale(19), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)

                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    For Aap As Object = 10 To percbarra22222 * 2 + 10 Step 2
                        barrayid1 = 1
                        mypage.addImage(logo123, Aap, iazpdf)
                        idmax = Aap

                    Next Aap

                    mypage.addText(percbarra22222 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)

                Catch exmax As Exception

                End Try

                ConnectionToClientmin3.Close()
                If iazpdf < 70 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 700
                End If
                ConnectionToClientmin3.Open()

                Dim comando16 As OleDbCommand = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='11'", ConnectionToClientmin3)
                comando16.Parameters.AddWithValue("?", id2)
                Try
                    Dim datareader26 As OleDbDataReader = comando16.ExecuteReader()
                    datareader26.Read()
                    perc = 100 / datareader26("teo")
                    ' percbarra5 is shared by forms 11, 12 and 13, and each form overwrites it
                    ' before drawing its own bar.
                    percbarra5 = Math.Round(perc * datareader26("eo"), 0)
                    toteas = toteas + datareader26("tsp") + datareader26("tep") + datareader26("teas") + datareader26("teaa") + datareader26("tef") + datareader26("teo") + datareader26("tdpi") + datareader26("tesec")
                    totea = totea + datareader26("sp") + datareader26("ep") + datareader26("eas") + datareader26("eaa") + datareader26("ef") + datareader26("eo") + datareader26("dpi") + datareader26("esec")

                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    mypage.addText(generale(20), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    For Aap As Object = 10 To percbarra5 * 2 + 10 Step 2
                        barrayid1 = 1
                        mypage.addImage(logo123, Aap, iazpdf)
                        idmax = Aap

                    Next Aap

                    mypage.addText(percbarra5 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                Catch exmax As Exception

                End Try

                ConnectionToClientmin3.Close()
                If iazpdf < 70 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 700
                End If
                ConnectionToClientmin3.Open()

                Dim comando17 As OleDbCommand = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='12'", ConnectionToClientmin3)
                comando17.Parameters.AddWithValue("?", id2)
                Try
                    Dim datareader27 As OleDbDataReader = comando17.ExecuteReader()
                    datareader27.Read()
                    perc = 100 / datareader27("tdpi")
                    percbarra5 = Math.Round(perc * datareader27("dpi"), 0)
                    toteas = toteas + datareader27("tsp") + datareader27("tep") + datareader27("teas") + datareader27("teaa") + datareader27("tef") + datareader27("teo") + datareader27("tdpi") + datareader27("tesec")
                    totea = totea + datareader27("sp") + datareader27("ep") + datareader27("eas") + datareader27("eaa") + datareader27("ef") + datareader27("eo") + datareader27("dpi") + datareader27("esec")
                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    mypage.addText(generale(21), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)

                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    For Aap As Object = 10 To percbarra5 * 2 + 10 Step 2
                        barrayid1 = 1
                        mypage.addImage(logo123, Aap, iazpdf)
                        idmax = Aap
                    Next Aap
                    mypage.addText(percbarra5 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                Catch exmax As Exception

                End Try

                ConnectionToClientmin3.Close()
                If iazpdf < 70 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 700
                End If
                ConnectionToClientmin3.Open()

                Dim comando18 As OleDbCommand = New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form ='13'", ConnectionToClientmin3)
                comando18.Parameters.AddWithValue("?", id2)
                Try
                    Dim datareader28 As OleDbDataReader = comando18.ExecuteReader()
                    datareader28.Read()
                    perc = 100 / datareader28("tesec")
                    percbarra5 = Math.Round(perc * datareader28("esec"), 0)
                    toteas = toteas + datareader28("tsp") + datareader28("tep") + datareader28("teas") + datareader28("teaa") + datareader28("tef") + datareader28("teo") + datareader28("tdpi") + datareader28("tesec")
                    totea = totea + datareader28("sp") + datareader28("ep") + datareader28("eas") + datareader28("eaa") + datareader28("ef") + datareader28("eo") + datareader28("dpi") + datareader28("esec")

                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    mypage.addText(generale(22), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)

                    spaziopdf = 10
                    iazpdf = iazpdf - 25

                    For Aap As Object = 10 To percbarra5 * 2 + 10 Step 2
                        barrayid1 = 1
                        mypage.addImage(logo123, Aap, iazpdf)
                        idmax = Aap
                    Next Aap
                    mypage.addText(percbarra5 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                Catch exmax As Exception
                End Try
                ConnectionToClientmin3.Close()
                If iazpdf < 70 Then
                    pagecont = pagecont + 1
                    mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
                    mypage = mydoc.addPage
                    iazpdf = 700
                End If
                Try
                    ' The overall bar is drawn only when at least one form of this action reached
                    ' its bar loop.
                    If barrayid1 = 1 Then
                        spaziopdf = 10
                        iazpdf = iazpdf - 25
                        ' The overall bar is all scores as a percentage of all totals: totals
                        ' summing to 40 and scores to 30 give 75%, drawn like the form bars.
                        perc = 100 / toteas
                        Dim percbarra21 As Object = Math.Round(perc * totea, 0)

                        mypage.addText(generale(23), 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)

                        spaziopdf = 10
                        iazpdf = iazpdf - 25

                        For Aap As Object = 10 To percbarra21 * 2 + 10 Step 2
                            barrayid1 = 1
                            mypage.addImage(logo123, Aap, iazpdf)
                            idmax = Aap

                        Next Aap

                        mypage.addText(percbarra21 & "%", idmax + 10, iazpdf, mydoc.getFontReference(predefinedFont.csHelvetica), 7)
                        ' The sums are reset only here, so when the overall bar is skipped or
                        ' throws before this point, they carry into the next action.
                        toteas = 0
                        totea = 0

                    End If

                Catch exqw As Exception

                End Try

                ' A 35-point gap separates one action from the next.
                spaziopdf = 10
                iazpdf = iazpdf - 35

            Loop
        Catch ex As Exception

        End Try
        ConnectionToClient3.Close()

        Try

            ' The last page gets its number before the document is saved.
            pagecont = pagecont + 1
            mypage.addText(generale(7) & pagecont, 300, 10, mydoc.getFontReference(predefinedFont.csHelvetica), 8)
            Dim percorso2 As String
            Dim SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            SaveFileDialog1.Filter = "File PDF (*.pdf)|*.pdf|Tutti i file (*.*)|*.*"
            ' Cancelling leaves percorso2 as Nothing, which VB compares as equal to "", so no file
            ' is written or opened.
            If SaveFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                percorso2 = SaveFileDialog1.FileName
            End If

            If percorso2 <> "" Then
                With mydoc
                    ' createPDF writes the whole document to the chosen path, and only then is the
                    ' file opened.
                    Call .createPDF(percorso2)
                End With
                ' Starting the saved file with the open verb opens it in whatever program the
                ' system associates with PDF files.
                Dim processo4 As New Process
                With processo4
                    .StartInfo.FileName = percorso2
                    .StartInfo.Verb = "open"
                    .Start()
                End With
            End If
        Catch ex As Exception
            ' Errors while saving or opening are shown to the user in a message box.
            MsgBox(ex.Message)
        End Try


    End Sub
End Class
