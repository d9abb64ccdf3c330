' STAND-IN for System.Data.OleDb with the Jet provider, which Mono does not implement: only the
' members that CheckDB calls. Compiled into the program, these types are taken over System.Data's.
Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Private ReadOnly ConnectionString As String
        Friend Sqlite As Mono.Data.Sqlite.SqliteConnection

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Public Sub Open()
            Sqlite = Global.KeychainSynch.Jet.Open(ConnectionString)
        End Sub

        ''' <summary>
        ''' Close throws here on a connection never opened, as Sqlite is Nothing, unlike
        ''' OleDbConnection, whose Close on a closed connection does nothing.
        ''' </summary>
        Public Sub Close()
            Sqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Connection As OleDbConnection
        Public CommandText As String

        Public Function ExecuteNonQuery() As Integer
            Return Global.KeychainSynch.Jet.Command(Connection.Sqlite, CommandText, Nothing).ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private ReadOnly SelectCommandText As String
        Private ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal SelectCommandText As String, ByVal SelectConnectionString As String)
            Me.SelectCommandText = SelectCommandText
            Connection = New OleDbConnection(SelectConnectionString)
        End Sub

        Public Function Fill(ByVal Data_Set As DataSet) As Integer
            Connection.Open()
            Try
                Using Adapter As New Mono.Data.Sqlite.SqliteDataAdapter(Global.KeychainSynch.Jet.Command(Connection.Sqlite, SelectCommandText, Nothing))
                    Return Adapter.Fill(Data_Set)
                End Using
            Finally
                Connection.Close()
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
