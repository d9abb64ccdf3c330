Imports System.IO

Public Class ScannerTests
    <Fact>
    Public Sub The_attached_port_is_found_and_reported()
        Fresh(Three_Barcodes)

        ' Three_Barcodes puts the scanner on port 3, so port 3 is found and port 2 cannot be
        ' opened.
        Assert.Equal(3, Get_CS1504_Port())
        Assert.Equal("Using CS1504 settings on COM Port 3", InitializeCS1504(3))
        Assert.Equal("Unable to open port 2", InitializeCS1504(2))
    End Sub

    <Fact>
    Public Sub Read_CS1504_returns_the_items_sets_the_device_id_and_clock_and_keeps_them_unless_ClearData()
        Fresh(Three_Barcodes)
        Dim Items() As OPN2001.Scanner_Data_Set = Nothing

        Assert.Equal(3, Read_CS1504(Items, 3))

        Assert.Equal({"4006381333931", "5901234123457", "9780201379624"}, Items.Select(Function(Item) Item.Barcode))
        ' Date_Time is the scan time as Date.ToString in the current culture.
        Assert.Equal(Date.Parse("2026-12-03 18:45:59").ToString, Items(2).Date_Time)
        Assert.Equal("00A1B2C3", AppSettings.CurrentDeviceID)
        Assert.Contains("clock=" & Format(Now, "yyyy-MM-dd"), File.ReadAllText(Scanner_File))
        ' Fresh left ClearData off, so a second read finds the same three items.
        Assert.Equal(3, Read_CS1504(Items, 3))

        ' A barcode stored with no scan time can't be read as a packet, so nothing is cleared.
        File.AppendAllText(Scanner_File, "5000000000000" & vbLf)
        AppSettings.ClearData = True
        Assert.Equal(4, Read_CS1504(Items, 3))
        Assert.Contains("4006381333931", File.ReadAllText(Scanner_File))
    End Sub

    <Fact>
    Public Sub Read_CS1504_of_an_empty_scanner_sets_its_clock_and_says_there_is_no_data()
        ' This scanner has an ID but holds no barcodes.
        Fresh("port=3" & vbLf & "id=00A1B2C3" & vbLf)
        Dim Items() As OPN2001.Scanner_Data_Set = Nothing

        Assert.Equal(0, Read_CS1504(Items, 3))

        ' The status goes to the default Main instance's TextBox1 even though no window was shown.
        Assert.Equal("No data on scanner.", Global.KeychainSynch.My.MyProject.Forms.Main.TextBox1.Text)
        Assert.Contains("clock=" & Format(Now, "yyyy-MM-dd"), File.ReadAllText(Scanner_File))
    End Sub
End Class
