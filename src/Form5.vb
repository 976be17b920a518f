''' <summary>
''' The actions of the assessment: the list from table 5, a new action, and the sheets of an action.
''' The action is ciclochiuso + 1 and the sheet is formazioni.
''' </summary>
Public Class Form5

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As New OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera)
        cn.Open()
        Dim lettore As OleDbDataReader = New OleDbCommand("SELECT * FROM 5 order by id asc", cn).ExecuteReader()
        While lettore.Read()
            TreeView1.Nodes.Add(lettore("id"), lettore("1"))
        End While
        cn.Close()
    End Sub

    ' A new action takes the next id and starts on sheet 5.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ciclochiuso = TreeView1.Nodes.Count
        formazioni = 5
        cicloa()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form11.MdiParent = MDIParent1
        Form11.Show()
        Form11.Left = MDIParent1.Panel1.Width + 50
    End Sub

    ''' <summary>
    ''' Opens sheet formazioni of action ciclochiuso + 1 in a fresh Form6.
    ''' </summary>
    Public Sub cicloa()
        Form6.Close()
        Form6.MdiParent = MDIParent1
        Form6.Show()
        Form6.Left = MDIParent1.Panel1.Width + 50
        Form6.Top = 0
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        cicloa()
    End Sub
End Class
