' STAND-IN: the part of the Jet database engine that the ADODB, ADOX and OleDb stand-ins share.
' Jet is a Windows engine; here Data.mdb holds an SQLite database, reached through Mono.Data.Sqlite.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Friend Module Jet
    ''' <summary>
    ''' Takes a bare path or a "Provider=…;Data Source=…" string and gives the file's path on this system.
    ''' </summary>
    Public Function Data_Source(ByVal ConnectionString As String) As String
        Dim Found As Match = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase)
        If Found.Success Then ConnectionString = Found.Groups(1).Value
        Return ConnectionString.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Public Function Open(ByVal ConnectionString As String) As SqliteConnection
        Dim Path As String = Data_Source(ConnectionString)
        If Not IO.File.Exists(Path) Then Throw New IO.FileNotFoundException("Could not find file '" & Path & "'.")
        Open = New SqliteConnection("Data Source=" & Path)
        Open.Open()
    End Function

    ''' <summary>
    ''' Turns Jet's "Delete * from T" and "Select top N … " into SQLite's words, and binds the values
    ''' to the "?" marks in order. Like Jet, it refuses a Delete with no "from".
    ''' </summary>
    Public Function Command(ByVal Connection As SqliteConnection, ByVal SQL As String, ByVal Values As IEnumerable(Of Object)) As SqliteCommand
        SQL = Regex.Replace(SQL, "^\s*Delete\s+\*\s+from\s+", "Delete from ", RegexOptions.IgnoreCase)
        SQL = Regex.Replace(SQL, "^\s*Select\s+top\s+(\d+)\s+(.*)$", "Select $2 limit $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Command = New SqliteCommand(SQL, Connection)
        If Values IsNot Nothing Then
            For Each Value As Object In Values
                Command.Parameters.Add(New SqliteParameter With {.Value = Value})
            Next
        End If
    End Function
End Module
