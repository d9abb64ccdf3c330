Imports System.IO

Public Class MainWindowTests
    <Fact>
    Public Sub Sync_stores_and_shows_the_barcodes_writes_the_csv_and_clears_the_scanner()
        Fresh(Three_Barcodes)
        AppSettings.ClearData = True
        ' These settings fix the file name at 00A1B2C3-7.csv and the next counter at 8.
        AppSettings.FileNameFormat = "<deviceid>-<counter>"
        AppSettings.SyncCounter = 7
        Dim Window = Shown_Main()

        Window.btnSync.PerformClick()

        Dim Expected = {"4006381333931|1|00A1B2C3", "5901234123457|1|00A1B2C3", "9780201379624|1|00A1B2C3"}
        Assert.Equal(Expected, Stored())
        Assert.Equal(3, CType(Window.DataGridView1.DataSource, DataTable).Rows.Count)
        Assert.Equal("Downloading scanner. Item: 3 of 3", Window.TextBox1.Text)
        Dim Lines = File.ReadAllLines(Path.Combine(MyDataFolder, "00A1B2C3-7.csv"))
        Assert.Equal(3, Lines.Length)
        ' Date_Time is the scan time as Date.ToString in the current culture, so the expected
        ' value is built the same way.
        Assert.Equal("4006381333931,1," & Date.Parse("2026-12-01 09:15:00").ToString & ",00A1B2C3", Lines(0))
        Assert.Equal(8, AppSettings.SyncCounter)
        ' ClearData was set, so the scanner file no longer holds the downloaded barcodes.
        Assert.DoesNotContain("4006381333931", File.ReadAllText(Scanner_File))
    End Sub

    <Fact>
    Public Sub Sync_with_no_scanner_attached_says_so_and_writes_nothing()
        ' No scanner file is written here, so no port can be opened.
        Fresh()
        Dim Window = Shown_Main()

        Window.btnSync.PerformClick()

        Assert.Equal("Unable to open com port.", Window.TextBox1.Text)
        Assert.Empty(Directory.GetFiles(MyDataFolder, "*.csv"))
        Assert.Empty(Stored())
        ' The sync stops before naming a file, so the counter keeps its starting value.
        Assert.Equal(1, AppSettings.SyncCounter)
    End Sub

    <Fact>
    Public Sub Save_keeps_the_rows_edited_added_and_deleted_in_the_grid_across_a_restart()
        Fresh(Three_Barcodes)
        Dim Window = Shown_Main()
        Window.btnSync.PerformClick()
        Dim Grid_Table = CType(Window.DataGridView1.DataSource, DataTable)
        Grid_Table.Rows(0)("Qty") = "5"
        Grid_Table.Rows(1).Delete()
        ' The new row has no ID, so the save inserts it and the database numbers it last.
        Grid_Table.Rows.Add(Nothing, "123", "2", "today", "typed")

        Window.btnSave.PerformClick()
        ' A new window loads tblData again from the database, so the asserted rows show what the
        ' save kept.
        Shown_Main()

        Assert.Equal({"4006381333931|5|00A1B2C3", "9780201379624|1|00A1B2C3", "123|2|typed"}, Stored())
    End Sub

    <Fact>
    Public Sub The_format_added_in_the_dialog_names_the_next_csv_and_Cancel_keeps_it()
        Fresh(Three_Barcodes)
        Dim Window = Shown_Main()
        Dim Dialog = Global.KeychainSynch.My.MyProject.Forms.FileFormat

        Dialog.txtFormat.Text = "batch_<counter>"
        ' The answer is armed before the click, because ShowDialog does not return until the
        ' dialog closes.
        Answer(Dialog.btnAdd)
        Window.btnFormat.PerformClick()
        Dialog.txtFormat.Text = "other"
        ' Cancel leaves the format at batch_<counter>, so the first sync, with counter 1, writes
        ' batch_1.csv.
        Answer(Dialog.btnCancel)
        Window.btnFormat.PerformClick()
        Window.btnSync.PerformClick()

        Assert.Equal("Filename Format: batch_<counter>", Window.lblFormat.Text)
        Assert.True(File.Exists(Path.Combine(MyDataFolder, "batch_1.csv")))
    End Sub

    ''' <summary>
    ''' Clicks the button once its dialog is shown.
    ''' </summary>
    Private Sub Answer(ByVal Button As Button)
        ' Handler is declared first so that the lambda can remove itself. Removing it means a
        ' later showing of the same dialog gets no stale click.
        Dim Handler As EventHandler = Nothing
        Handler = Sub()
                      RemoveHandler Button.FindForm.VisibleChanged, Handler
                      ' BeginInvoke posts the click to the message queue, where the dialog's modal
                      ' loop runs it once the dialog is up.
                      Button.BeginInvoke(New MethodInvoker(AddressOf Button.PerformClick))
                  End Sub
        AddHandler Button.FindForm.VisibleChanged, Handler
    End Sub

    <Fact>
    Public Sub FileFormat_shows_a_sample_adds_placeholders_and_refuses_forbidden_keys()
        Using Dialog As New FileFormat
            Dialog.Show()
            Dialog.txtFormat.Text = "scan_<deviceid>_"
            ' The fourth placeholder in the list is <counter>, as the assertion below shows. The
            ' sample fills in 123456 for the device and 1 for the counter.
            Dialog.ListView1.Items(3).Selected = True
            Raise(Dialog.ListView1, "OnDoubleClick", EventArgs.Empty)

            Assert.Equal("scan_<deviceid>_<counter>", Dialog.txtFormat.Text)
            Assert.Equal("Sample: scan_123456_1.csv", Dialog.lblExample.Text)
            ' Each of these characters is barred from file names; Handled set to True means the
            ' key press was refused.
            For Each Key As Char In "<>:?*|\/"""
                Dim Press As New KeyPressEventArgs(Key)
                Raise(Dialog.txtFormat, "OnKeyPress", Press)
                Assert.True(Press.Handled, Key)
            Next
            Dim Allowed As New KeyPressEventArgs("a"c)
            Raise(Dialog.txtFormat, "OnKeyPress", Allowed)
            Assert.False(Allowed.Handled)
        End Using
    End Sub

    ''' <summary>
    ''' Raises a control's event as a user's double-click or key press does.
    ''' </summary>
    Private Sub Raise(ByVal Target As Control, ByVal On_Event As String, ByVal Args As EventArgs)
        ' OnDoubleClick and OnKeyPress are protected members of Control, so they are reached by
        ' reflection. Invoking them runs the attached handlers as a real event would.
        GetType(Control).GetMethod(On_Event, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {Args})
    End Sub
End Class
