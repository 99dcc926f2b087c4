Public Class ProbeTests
    <Fact>
    Public Sub Probe()
        Dim f = OpenForm()
        Dim shown = Click(f, f.btnStokListe)
        Console.WriteLine("SHOWN: " & String.Join(" // ", shown))
        Dim t As DataTable = f.DataGridView1.DataSource
        For Each c As DataColumn In t.Columns : Console.Write(c.ColumnName & "|") : Next
        Console.WriteLine()
        For Each r As DataRow In t.Rows : Console.WriteLine(String.Join("|", r.ItemArray)) : Next
        f.txtNebimParola.Text = "wrong"
        shown = Click(f, f.btnStokListe)
        Console.WriteLine("SHOWN: " & String.Join(" // ", shown))
    End Sub
End Class
