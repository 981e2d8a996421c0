Namespace Global.SelfAspNet

    '''<summary>
    '''The typed DataSet that AlbumTableAdapter fills and saves: its one table, Album.
    '''</summary>
    Public Class AlbumDataSet
        Inherits DataSet

        Public Sub New()
            MyBase.New("AlbumDataSet")
            Me.Tables.Add(New AlbumDataTable())
        End Sub

        '''<summary>
        '''The table Album, with the five columns that the adapter maps; aid is its key.
        '''</summary>
        Public Class AlbumDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("Album")
                Dim aid As DataColumn = Me.Columns.Add("aid", GetType(String))
                aid.MaxLength = 5
                Me.Columns.Add("category", GetType(String))
                Me.Columns.Add("comment", GetType(String)).MaxLength = 100
                Me.Columns.Add("updated", GetType(Date))
                Me.Columns.Add("favorite", GetType(Boolean))
                For Each column As DataColumn In Me.Columns
                    column.AllowDBNull = False
                Next
                Me.PrimaryKey = New DataColumn() {aid}
            End Sub
        End Class
    End Class
End Namespace
