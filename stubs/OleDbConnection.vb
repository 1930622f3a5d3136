' Stand-in for System.Data.OleDb.OleDbConnection, which Mono does not implement; compiled into the program only
' off Windows. It reads the data link (.udl) file named by "File Name=" and gives its Initial Catalog as Database.
Namespace Global.System.Data.OleDb
    Friend Class OleDbConnection
        Public Property ConnectionString As String

        Public ReadOnly Property Database As String
            Get
                Dim settings As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
                Dim link As New Common.DbConnectionStringBuilder With {
                    .ConnectionString = String.Join(";", IO.File.ReadAllLines(settings("File Name")).Where(Function(l) Not l.StartsWith("[") AndAlso Not l.StartsWith(";")))}
                Dim catalog As Object = Nothing
                link.TryGetValue("Initial Catalog", catalog)
                Return If(catalog, "")
            End Get
        End Property
    End Class
End Namespace
