' One test a job of AlbumTableAdapter, then the error paths they rest on; each starts from albums it inserts itself.
' The adapter reads SelfAsp from App.config, where the SQL Server stand-in is started once for all the tests.
Public Class AlbumTableAdapterTests
    ''' <summary>
    ''' Read once per test class; the shared constructor below needs it before any adapter exists.
    ''' </summary>
    Private Shared ReadOnly ConnectionString As String = ConfigurationManager.ConnectionStrings("SelfAsp").ConnectionString

    Shared Sub New()
        Dim port As String = New SqlConnectionStringBuilder(ConnectionString).DataSource.Split(","c)(1)
        ' A Shared Sub New runs once per type, so one server and one in-memory database serve
        ' every test. Album.sql must be in the output directory. Because the tests share that
        ' data, each one uses its own aids and compares against GetAlbumNumber rather than fixed
        ' counts.
        Call New SqlServerStub.TdsServer(CInt(port), Path.Combine(AppContext.BaseDirectory, "Album.sql")).Start()
    End Sub

    Private ReadOnly _adapter As New AlbumTableAdapter()

    ''' <summary>
    ''' Reloads the whole table each time and finds the row by its aid key; gives Nothing when the
    ''' aid is absent, which the Assert.Null checks depend on.
    ''' </summary>
    Private Function Find(aid As String) As DataRow
        Return _adapter.GetData().Rows.Find(aid)
    End Function

    Private Shared Sub AssertAlbum(row As DataRow, category As String, comment As String, updated As Date, favorite As Boolean)
        Assert.Equal(category, CStr(row("category")))
        Assert.Equal(comment, CStr(row("comment")))
        Assert.Equal(updated, CDate(row("updated")))
        Assert.Equal(favorite, CBool(row("favorite")))
    End Sub

    <Fact>
    Public Sub FillClearsTheTableFirst()
        _adapter.Insert("f1", "trip", "beach", #5/6/2024#, True)
        Dim table As New AlbumDataSet.AlbumDataTable()
        ' "gone" is never in the database, so if it were still found after Fill, Fill would have
        ' added rows without clearing the table.
        table.Rows.Add("gone", "trip", "not in the database", #1/1/2024#, False)
        Assert.Equal(_adapter.GetAlbumNumber(), _adapter.Fill(table))
        Assert.Null(table.Rows.Find("gone"))
        AssertAlbum(table.Rows.Find("f1"), "trip", "beach", #5/6/2024#, True)
    End Sub

    <Fact>
    Public Sub GetDataGivesEveryAlbum()
        _adapter.Insert("g1", "pets", "cat", #2/29/2024#, False)
        _adapter.Insert("g2", "pets", "dog", #3/1/2024#, True)
        Dim table As AlbumDataSet.AlbumDataTable = _adapter.GetData()
        Assert.Equal(_adapter.GetAlbumNumber(), table.Rows.Count)
        AssertAlbum(table.Rows.Find("g1"), "pets", "cat", #2/29/2024#, False)
        AssertAlbum(table.Rows.Find("g2"), "pets", "dog", #3/1/2024#, True)
    End Sub

    <Fact>
    Public Sub UpdateTableSavesAddedChangedAndDeletedRows()
        _adapter.Insert("t1", "old", "to change", #1/2/2024#, False)
        _adapter.Insert("t2", "old", "to delete", #1/3/2024#, False)
        Dim table As AlbumDataSet.AlbumDataTable = _adapter.GetData()
        table.Rows.Find("t1")("comment") = "changed"
        table.Rows.Find("t2").Delete()
        table.Rows.Add("t3", "new", "added", #1/4/2024#, True)
        ' Expected 3 = t1 modified + t2 deleted + t3 added, with each row change affecting one
        ' database row.
        Assert.Equal(3, _adapter.Update(table))
        AssertAlbum(Find("t1"), "old", "changed", #1/2/2024#, False)
        Assert.Null(Find("t2"))
        AssertAlbum(Find("t3"), "new", "added", #1/4/2024#, True)
    End Sub

    <Fact>
    Public Sub InsertAddsTheAlbum()
        Assert.Equal(1, _adapter.Insert("i1", "food", "ramen", #12/31/2023#, True))
        AssertAlbum(Find("i1"), "food", "ramen", #12/31/2023#, True)
    End Sub

    <Fact>
    Public Sub UpdateChangesTheKey()
        _adapter.Insert("k1", "old", "old", #1/1/2020#, False)
        Assert.Equal(1, _adapter.Update("k2", "new", "renamed", #7/8/2021#, True, "k1"))
        Assert.Null(Find("k1"))
        AssertAlbum(Find("k2"), "new", "renamed", #7/8/2021#, True)
    End Sub

    <Fact>
    Public Sub UpdateKeepsTheKey()
        _adapter.Insert("k3", "old", "old", #1/1/2020#, True)
        Assert.Equal(1, _adapter.Update("new", "kept", #9/10/2022#, False, "k3"))
        AssertAlbum(Find("k3"), "new", "kept", #9/10/2022#, False)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheAlbum()
        _adapter.Insert("d1", "any", "any", #1/1/2020#, False)
        Assert.Equal(1, _adapter.Delete("d1"))
        Assert.Null(Find("d1"))
    End Sub

    <Fact>
    Public Sub GetAlbumNumberCountsTheAlbums()
        ' Taken before the two inserts, so the check holds whatever rows other tests have left
        ' behind.
        Dim before As Integer = _adapter.GetAlbumNumber().Value
        _adapter.Insert("n1", "any", "one", #1/1/2020#, False)
        _adapter.Insert("n2", "any", "two", #1/1/2020#, False)
        Assert.Equal(before + 2, _adapter.GetAlbumNumber())
    End Sub

    <Fact>
    Public Sub InsertHistoryLogsTheCommentWithTheServerTime()
        ' The one-second margin on either side keeps the stored time inside the range even after
        ' the server rounds it to 1/300 of a second.
        Dim before As Date = Date.Now.AddSeconds(-1)
        Assert.Equal(1, _adapter.InsertHistory("h1", "first look"))
        Using connection As New SqlConnection(ConnectionString)
            ' Reads AlbumHistory straight through its own connection, with aid passed as a
            ' parameter.
            Dim command As New SqlCommand("SELECT comment, lastmodified FROM AlbumHistory WHERE aid = @aid", connection)
            command.Parameters.AddWithValue("@aid", "h1")
            connection.Open()
            Using reader As SqlDataReader = command.ExecuteReader()
                Assert.True(reader.Read())
                Assert.Equal("first look", reader.GetString(0))
                Assert.InRange(reader.GetDateTime(1), before, Date.Now.AddSeconds(1))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub InsertRefusesNothingBeforeTheServer()
        Assert.Throws(Of ArgumentNullException)(Function() _adapter.Insert("e1", Nothing, "c", #1/1/2020#, False))
        ' Finding no row afterwards shows that the adapter throws before anything is written.
        Assert.Null(Find("e1"))
    End Sub

    <Fact>
    Public Sub InsertOfAnAidTwiceThrowsSqlException()
        _adapter.Insert("e2", "any", "first", #1/1/2020#, False)
        ' The second insert breaks the aid primary key in the database; the assertion below checks
        ' that the first row kept its values.
        Assert.Throws(Of SqlException)(Function() _adapter.Insert("e2", "any", "second", #1/1/2020#, False))
        AssertAlbum(Find("e2"), "any", "first", #1/1/2020#, False)
    End Sub

    <Fact>
    Public Sub UpdateTableOfARowDeletedMeanwhileThrowsDBConcurrencyException()
        _adapter.Insert("e3", "any", "any", #1/1/2020#, False)
        Dim table As AlbumDataSet.AlbumDataTable = _adapter.GetData()
        ' The delete goes straight to the database, so the table still holds e3. The edit marks
        ' that row Modified, and its UPDATE then changes zero rows, which the data adapter reports
        ' as DBConcurrencyException.
        _adapter.Delete("e3")
        table.Rows.Find("e3")("comment") = "too late"
        Assert.Throws(Of DBConcurrencyException)(Function() _adapter.Update(table))
    End Sub

    <Fact>
    Public Sub UpdateAndDeleteOfAMissingAidGiveZero()
        ' Neither overload throws for an aid that does not exist; both simply report zero rows
        ' affected, and so does Delete.
        Assert.Equal(0, _adapter.Update("x", "y", #1/1/2020#, False, "none"))
        Assert.Equal(0, _adapter.Update("new", "x", "y", #1/1/2020#, False, "none"))
        Assert.Equal(0, _adapter.Delete("none"))
    End Sub
End Class
