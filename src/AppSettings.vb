Module AppSettings
    ''' <summary>
    ''' When set, Read_CS1504 clears the scanner after downloading it.
    ''' </summary>
    Public ClearData As Boolean = False
    ''' <summary>
    ''' The id of the scanner last synced, filled by Read_CS1504.
    ''' </summary>
    Public CurrentDeviceID As String = ""
    ''' <summary>
    ''' The name of each sync's CSV file, without ".csv", in the placeholders of the FileFormat dialog.
    ''' </summary>
    Public FileNameFormat As String = "<deviceid>_<date>_<time>"
    ''' <summary>
    ''' Stands for &lt;counter&gt; in FileNameFormat and increments after each sync.
    ''' </summary>
    Public SyncCounter As Integer = 1
End Module
