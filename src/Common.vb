Module Common
    ''' <summary>
    ''' The folder of Data.mdb, the CSV files and the error log: the user's application-data folder.
    ''' </summary>
    Public ReadOnly Property MyDataFolder() As String
        Get
            Return My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
        End Get
    End Property
    ''' <summary>
    ''' Appends a dated line naming the module, the function and the error to Errors.log in MyDataFolder.
    ''' </summary>
    Public Sub ReportErrors(ByVal Module_Name As String, ByVal Function_Name As String, ByVal strError As String)
        My.Computer.FileSystem.WriteAllText(MyDataFolder & "\Errors.log", Now.ToString & vbTab & Module_Name & vbTab & Function_Name & vbTab & strError & vbNewLine, True)
    End Sub
End Module
