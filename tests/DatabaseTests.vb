Imports System.IO

Public Class DatabaseTests
    <Fact>
    Public Sub Open_Connection_creates_Data_mdb_with_tblData_and_numbers_its_rows()
        Fresh()
        Open_Connection()
        ' Both rows go in without an ID, so the 1 and 2 read back are numbers the database gave in
        ' insert order.
        Save_Data_Set(New_tblData("a", "b"), False, False)

        Dim Table = Load_Data_Table("Select * from tblData", "tblData")
        Assert.True(File.Exists(Path.Combine(MyDataFolder, "Data.mdb")))
        Assert.Equal({"ID", "Barcode", "Qty", "Date_Time", "DeviceID"}, Table.Columns.Cast(Of DataColumn).Select(Function(Column) Column.ColumnName))
        Assert.Equal({"1", "2"}, Table.Rows.Cast(Of DataRow).Select(Function(Row) Row("ID")))

        ' A save with nothing to save closes the connection; the next load opens it again.
        Table.AcceptChanges()
        Save_Data_Set(Table, False, False)
        Assert.Equal(2, Load_Data_Table("Select * from tblData", "tblData").Rows.Count)
    End Sub

    <Fact>
    Public Sub Open_Connection_adds_the_columns_an_older_tblData_lacks_and_keeps_its_rows()
        Fresh()
        Open_Connection()
        ' Dropping two columns makes tblData look like an older schema that the next
        ' Open_Connection must bring up to date.
        Execute_SQL("ALTER TABLE tblData DROP COLUMN DeviceID")
        Execute_SQL("ALTER TABLE tblData DROP COLUMN Qty")
        Dim Old = New DataTable("tblData")
        Old.Columns.Add("ID")
        Old.Columns.Add("Barcode")
        Old.Columns.Add("Date_Time")
        Old.Rows.Add(Nothing, "old", "then")
        Save_Data_Set(Old, False, False)
        ' Closing and reopening makes Open_Connection meet the existing file and add the missing
        ' columns to it.
        Close_Connection()

        Open_Connection()

        ' Both added columns read back empty for the old row, so the upgrade kept the row without
        ' filling in values.
        Assert.Equal({"old||"}, Stored())
        Assert.Equal(5, Load_Data_Table("Select * from tblData", "tblData").Columns.Count)

        ' Saving the row's barcode keeps its Qty null.
        Dim Table = Load_Data_Table("Select * from tblData", "tblData")
        Table.AcceptChanges()
        Table.Rows(0)("Barcode") = "older"
        Save_Data_Set(Table, False, False)
        Assert.Equal({"older||"}, Stored())
    End Sub

    <Fact>
    Public Sub Save_Data_Set_inserts_an_added_row_that_carries_an_ID_only_when_forced_or_replacing()
        Fresh()
        Open_Connection()
        Dim Table = New_tblData("new")
        ' This added row carries ID 7. The plain save below skips it and inserts only the "new"
        ' row, which has no ID.
        Table.Rows.Add("7", "numbered", "1", "", "dev")

        Save_Data_Set(Table, False, False)
        Assert.Equal({"new|1|dev"}, Stored())

        ' The rows are still Added, so forcing inserts both again: "new" a second time, and the
        ' numbered row for the first time.
        Save_Data_Set(Table, True, False)
        Assert.Equal({"new|1|dev", "new|1|dev", "numbered|1|dev"}, Stored())

        ' Replacing empties tblData and writes the table's two rows in its place.
        Save_Data_Set(Table, False, True)
        Assert.Equal({"new|1|dev", "numbered|1|dev"}, Stored())

        Table = Load_Data_Table("Select * from tblData", "tblData")
        Table.AcceptChanges()
        Table.Rows(0)("Qty") = "4"
        ' Replacing also writes unchanged rows, so the loaded table's rows come back with the
        ' edited Qty of 4.
        Save_Data_Set(Table, False, True)
        Assert.Equal({"new|4|dev", "numbered|1|dev"}, Stored())
    End Sub

    <Fact>
    Public Sub Save_Data_Set_updates_modified_rows_deletes_deleted_ones_and_empties_the_table_for_an_empty_one()
        Fresh()
        Open_Connection()
        Save_Data_Set(New_tblData("a", "b", "c"), False, False)
        Dim Table = Load_Data_Table("Select * from tblData", "tblData")
        Table.AcceptChanges()
        ' A barcode holding an apostrophe must come back from the update unchanged.
        Table.Rows(0)("Barcode") = "it's"
        Table.Rows(2).Delete()

        Save_Data_Set(Table, False, False)
        Assert.Equal({"it's|1|dev", "b|1|dev"}, Stored())

        ' A table with no rows at all leaves tblData empty.
        Save_Data_Set(New_tblData(), False, False)
        Assert.Empty(Stored())
    End Sub
End Class
