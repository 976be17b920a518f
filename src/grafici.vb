''' <summary>
''' The charts: for each action of table 5, a bar for each form 6 to 13 that has a row in
''' ergoazioni, and one overall bar, each the achieved share of its target as the report computes it.
''' </summary>
Public Class grafici
    ' The achieved column of forms 6 to 13 (here and in Form6); the target column is the same name after "t".
    Public Shared ReadOnly raggiunti() As String = {"sp", "ep", "eas", "eaa", "ef", "eo", "dpi", "esec"}

    Private Sub grafici_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mostragrafici()
    End Sub

    Public Sub mostragrafici()
        FlowLayoutPanel1.Controls.Clear()
        Dim cn As New OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera)
        cn.Open()
        Dim azioni As OleDbDataReader = New OleDbCommand("SELECT * FROM 5 order by id asc", cn).ExecuteReader()
        While azioni.Read()
            FlowLayoutPanel1.Controls.Add(New Label With {.AutoSize = True, .Text = azioni("1"), .Font = New Font(Font, FontStyle.Bold)})
            Dim obiettivo As Double = 0, raggiunto As Double = 0
            Dim barre As Integer = 0
            For k As Integer = 0 To 7
                Dim comando As New OleDbCommand("SELECT * FROM ergoazioni where idazione = ? AND form = ?", cn)
                comando.Parameters.AddWithValue("?", azioni("id"))
                comando.Parameters.AddWithValue("?", CStr(6 + k))
                Dim riga As OleDbDataReader = comando.ExecuteReader()
                If riga.Read() Then
                    barra(generale(15 + k), riga(raggiunti(k)), riga("t" & raggiunti(k)))
                    For Each colonna As String In raggiunti
                        raggiunto = raggiunto + riga(colonna)
                        obiettivo = obiettivo + riga("t" & colonna)
                    Next
                    barre = barre + 1
                End If
            Next
            If barre > 0 Then barra(generale(23), raggiunto, obiettivo)
        End While
        cn.Close()
    End Sub

    Private Sub barra(ByVal titolo As String, ByVal raggiunto As Double, ByVal obiettivo As Double)
        Dim percentuale As Double = Math.Round(100 / obiettivo * raggiunto, 0)
        FlowLayoutPanel1.Controls.Add(New Label With {.AutoSize = True, .Text = titolo & ": " & percentuale & "%"})
        FlowLayoutPanel1.Controls.Add(New Panel With {.BackColor = Color.SteelBlue, .Height = 12, .Width = CInt(percentuale * 2) + 2})
    End Sub
End Class
