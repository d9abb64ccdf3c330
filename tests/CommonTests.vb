Imports System.IO

Public Class CommonTests
    <Fact>
    Public Sub A_failed_job_appends_a_dated_line_to_the_error_log()
        Fresh()
        Open_Connection()

        Assert.Null(Load_Data_Table("Select * from tblMissing", "tblMissing"))
        ' The same failure is logged a second time, so the log must hold exactly two entries,
        ' which shows that the log is appended to, not overwritten.
        Load_Data_Table("Select * from tblMissing", "tblMissing")

        Dim Log = File.ReadAllText(Path.Combine(MyDataFolder, "Errors.log"))
        Dim Entry = Today.ToShortDateString & " \S+\tDatabase.vb\tLoad Data Table\t[^\t]+ SQL: Select \* from tblMissing\r?\n"
        ' A leading byte-order mark is dropped so that the anchored pattern starts at the first
        ' entry.
        Assert.Matches("^(" & Entry & "){2}$", Log.TrimStart(ChrW(&HFEFF)))
    End Sub

    <Fact>
    Public Sub Convert_SQL_Format_doubles_single_quotes()
        Assert.Equal("O''Neil''s", Convert_SQL_Format("O'Neil's"))
        Assert.Equal("plain", Convert_SQL_Format("plain"))
    End Sub
End Class
