' Runs AlbumTableAdapter's jobs in the order a page would, against the server that App.config's SelfAsp names.
Module Program
    Sub Main()
        Dim adapter As New AlbumTableAdapter()
        Console.WriteLine("Insert a0001: " & adapter.Insert("a0001", "travel", "Kyoto in spring", #4/5/2024#, True))
        Console.WriteLine("Insert a0002: " & adapter.Insert("a0002", "family", "Birthday party", #6/12/2024#, False))
        Print("GetData:", adapter.GetData())
        ' The five-argument Update keeps the key: the final "a0002" picks the row, and the other
        ' four become its new values, as UpdateKeepsTheKey in the tests also expects.
        Console.WriteLine("Update a0002, key kept: " & adapter.Update("family", "Birthday party, day two", #6/13/2024#, True, "a0002"))
        Console.WriteLine("Update a0001 to a0003: " & adapter.Update("a0003", "travel", "Kyoto in autumn", #11/20/2024#, True, "a0001"))
        Console.WriteLine("GetAlbumNumber: " & adapter.GetAlbumNumber())
        Console.WriteLine("InsertHistory a0003: " & adapter.InsertHistory("a0003", "renamed from a0001"))
        Dim table As AlbumDataSet.AlbumDataTable = adapter.GetData()
        ' Rows.Find works only because AlbumDataTable makes aid its primary key; if "a0002" were
        ' missing it would give Nothing and the indexer would throw NullReferenceException.
        table.Rows.Find("a0002")("category") = "friends"
        Console.WriteLine("Update(table) with a0002 changed: " & adapter.Update(table))
        ' A fresh table, so the rows that Print shows next come only from Fill.
        table = New AlbumDataSet.AlbumDataTable()
        Console.WriteLine("Fill: " & adapter.Fill(table))
        Print("Filled table:", table)
        Console.WriteLine("Delete a0002: " & adapter.Delete("a0002"))
        Console.WriteLine("Delete a0003: " & adapter.Delete("a0003"))
        Console.WriteLine("GetAlbumNumber: " & adapter.GetAlbumNumber())
    End Sub

    Private Sub Print(title As String, table As DataTable)
        Console.WriteLine(title)
        For Each row As DataRow In table.Rows
            ' VB date literals are month/day/year, so #4/5/2024# prints as 2024-04-05 through the
            ' {3:yyyy-MM-dd} format.
            Console.WriteLine("  {0} | {1} | {2} | {3:yyyy-MM-dd} | {4}", row("aid"), row("category"), row("comment"), row("updated"), row("favorite"))
        Next
    End Sub
End Module
