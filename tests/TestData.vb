Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts from an empty data folder, the program's default settings and, where it asks for
''' one, a scanner stand-in file.
''' </summary>
Friend Module TestData
    Public ReadOnly Scanner_File As String = Path.Combine(Path.GetTempPath(), "KeychainSynch.Tests.scanner.txt")
    Public Const Three_Barcodes As String = "port=3" & vbLf & "id=00A1B2C3" & vbLf &
        "4006381333931,2026-12-01 09:15:00" & vbLf & "5901234123457,2026-12-02 14:05:30" & vbLf & "9780201379624,2026-12-03 18:45:59" & vbLf

    Public Sub Fresh(Optional ByVal Scanner As String = Nothing)
        Global.KeychainSynch.My.MyProject.Forms.Main = Nothing
        Close_Connection()
        For Each File_Name As String In Directory.GetFiles(MyDataFolder)
            File.Delete(File_Name)
        Next
        AppSettings.ClearData = False
        AppSettings.CurrentDeviceID = ""
        AppSettings.FileNameFormat = "<deviceid>_<date>_<time>"
        AppSettings.SyncCounter = 1
        Environment.SetEnvironmentVariable("CS1504_SCANNER", Scanner_File)
        File.Delete(Scanner_File)
        If Scanner IsNot Nothing Then File.WriteAllText(Scanner_File, Scanner)
    End Sub

    ''' <summary>
    ''' Starts the main window anew, as the program does, so that it loads tblData.
    ''' </summary>
    Public Function Shown_Main() As Global.KeychainSynch.Main
        Global.KeychainSynch.My.MyProject.Forms.Main = Nothing
        Shown_Main = Global.KeychainSynch.My.MyProject.Forms.Main
        Shown_Main.Show()
    End Function

    ''' <summary>
    ''' tblData's rows as "Barcode|Qty|DeviceID", in ID order.
    ''' </summary>
    Public Function Stored() As String()
        Open_Connection()
        Return Load_Data_Table("Select * from tblData", "tblData").Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row("Barcode") & "|" & Row("Qty") & "|" & Row("DeviceID"))).ToArray
    End Function

    Public Function New_tblData(ByVal ParamArray Barcodes() As String) As DataTable
        New_tblData = New DataTable("tblData")
        For Each Name As String In {"ID", "Barcode", "Qty", "Date_Time", "DeviceID"}
            New_tblData.Columns.Add(Name)
        Next
        For Each Barcode As String In Barcodes
            New_tblData.Rows.Add(Nothing, Barcode, "1", "2026-12-01 09:15:00", "dev")
        Next
    End Function
End Module
