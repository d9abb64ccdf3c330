''' <summary>
''' Keeps tblData, the scanner downloads and the CSV files in step through one grid-bound DataTable.
''' Loading binds tblData to the grid and shows the scanner's port status. Sync turns each scanned
''' item into a CSV line and an added row. Save commits the grid's edits. Both then save through
''' Save_Data_Set and reload, so that rows show their stored IDs. The file-name format and the
''' clear-after-download choice live in AppSettings: the dialog and the checkbox set them, and Sync
''' reads them.
''' </summary>
Public Class Main

    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Reload_Grid()
        Me.lblFormat.Text = "Filename Format: " & AppSettings.FileNameFormat
        Me.TextBox1.Text = InitializeCS1504(Get_CS1504_Port())
    End Sub

    ''' <summary>
    ''' Opens the connection anew, as Save_Data_Set may have closed it, and shows tblData in the grid.
    ''' </summary>
    Private Sub Reload_Grid()
        Close_Connection()
        Open_Connection()
        Dim Data_Table As DataTable = Load_Data_Table("Select * from tblData", "tblData")
        ' Load_Data_Table adds its rows as new ones. Accepting them lets Save_Data_Set tell the
        ' rows edited or deleted in the grid from the rest. When tblData could not be read, it gives
        ' Nothing and the grid stays empty.
        If Data_Table IsNot Nothing Then Data_Table.AcceptChanges()
        Me.DataGridView1.DataSource = Data_Table
    End Sub

    ''' <summary>
    ''' Refresh paints the text at once instead of waiting for the message loop, so the status shows
    ''' even while the UI thread stays busy.
    ''' </summary>
    Public Sub UpdateTextBox1(ByVal Text As String)
        Me.TextBox1.Text = Text
        Me.TextBox1.Refresh()
    End Sub

    Public Sub UpdateProgressBar(ByVal Value As Integer, ByVal Maximum As Integer)
        ' Maximum is set first because a Value above the current Maximum throws. For a bar at 0 of
        ' 100, a call with 150 and 200 works only in this order.
        Me.ProgressBar1.Maximum = Maximum
        Me.ProgressBar1.Value = Value
        Me.ProgressBar1.Refresh()
    End Sub

    Private Sub btnSync_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSync.Click
        Dim Data_Set() As OPN2001.Scanner_Data_Set = Nothing
        Dim Data_Table As DataTable = CType(Me.DataGridView1.DataSource, DataTable)
        Dim Row As DataRow
        ' Read_CS1504 shows its own status when it returns 0 items.
        If Read_CS1504(Data_Set, Get_CS1504_Port()) = 0 Then Exit Sub

        ' Placeholders missing from the format are simply skipped. With the default format, device
        ' 00A1B2C3 at 09:15:00 on 2026-12-01 gives 00A1B2C3_20261201_091500.csv, and
        ' "<deviceid>-<counter>" with counter 7 gives 00A1B2C3-7.csv.
        Dim File_Name As String = AppSettings.FileNameFormat.Replace("<deviceid>", AppSettings.CurrentDeviceID).Replace("<date>", Format(Today(), "yyyyMMdd")).Replace("<time>", Format(Now(), "HHmmss")).Replace("<counter>", AppSettings.SyncCounter.ToString) & ".csv"
        ' The writer overwrites a file of the same name, as two syncs within one second give with
        ' the default format.
        Using Writer As New System.IO.StreamWriter(MyDataFolder & "\" & File_Name)
            For Each Item As OPN2001.Scanner_Data_Set In Data_Set
                Row = Data_Table.NewRow
                Row("Barcode") = Item.Barcode
                Row("Qty") = 1
                Row("Date_Time") = Item.Date_Time
                Row("DeviceID") = AppSettings.CurrentDeviceID
                Data_Table.Rows.Add(Row)
                Writer.WriteLine(Item.Barcode & ",1," & Item.Date_Time & "," & AppSettings.CurrentDeviceID)
            Next
        End Using
        AppSettings.SyncCounter = AppSettings.SyncCounter + 1
        ' Rows made by NewRow and Add are in the Added state, so Save_Data_Set inserts them and
        ' leaves alone the rows that Reload_Grid accepted.
        Save_Data_Set(Data_Table, False, False)
        Reload_Grid()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' EndEdit commits the cell still being edited into the DataTable; without it the last
        ' typed value would miss the save.
        Me.DataGridView1.EndEdit()
        Save_Data_Set(CType(Me.DataGridView1.DataSource, DataTable), False, False)
        Reload_Grid()
    End Sub

    Private Sub btnFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        If FileFormat.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            AppSettings.FileNameFormat = FileFormat.txtFormat.Text
            Me.lblFormat.Text = "Filename Format: " & AppSettings.FileNameFormat
        End If
    End Sub

    Private Sub chkClearData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClearData.CheckedChanged
        AppSettings.ClearData = Me.chkClearData.Checked
    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Close_Connection()
    End Sub
End Class
