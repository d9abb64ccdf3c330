''' <summary>
''' Keeps one shared ADO connection to the Jet database file Data.mdb in MyDataFolder. On first use
''' it creates the file and its tblData table; for an existing file it adds any missing columns
''' before opening. Load_Data_Table copies a query result into a DataTable. Save_Data_Set writes a
''' changed DataTable back row by row, sending added, modified and deleted rows to the insert,
''' update and delete helpers. Those helpers run through Execute_SQL or Execute_SQL_With_Values,
''' which reopen the shared connection when it is absent or closed. Most routines report errors
''' through ReportErrors rather than rethrowing them, so callers never see an exception from them.
''' </summary>
Module DatabaseFunctions
    ''' <summary>
    ''' Shared by every reader and writer in the module. It is Nothing until Open_Connection runs
    ''' and again after Close_Connection, so code that uses it checks its state first.
    ''' </summary>
    Private Main_Connection As ADODB.Connection
    ' *****************************************************************************
    '   Description:
    '       Establish Connection to the Data Store
    '
    '   Parameters:
    '       None.
    '*****************************************************************************
    Public Sub Open_Connection()
        Try
            ' A new connection object is created on every call, before the schema work, so a
            ' failure later in this method leaves Main_Connection set but not open.
            Main_Connection = New ADODB.Connection
            ' The file is prepared before it is opened: a missing file gets a fresh tblData, and
            ' an existing one gets any missing columns added, so later inserts find every column.
            If System.IO.File.Exists(MyDataFolder + "\Data.mdb") = False Then
                'Create DB first, I'll hardcode
                CreateDB(MyDataFolder + "\Data.mdb")
            Else
                CheckDB(MyDataFolder + "\Data.mdb")
            End If
            ' The provider is set separately, and the connection string holds only the file path.
            Main_Connection.Provider = "Microsoft.Jet.OLEDB.4.0"
            Main_Connection.ConnectionString = MyDataFolder + "\Data.mdb"
            Main_Connection.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Main_Connection.Open()

        Catch ex As Exception
            ' The error is reported and not rethrown, so callers must check Main_Connection.State
            ' to learn whether the open worked.
            Call ReportErrors("Database.vb", "Open Connection", ex.Message)
        End Try
    End Sub
    Public Sub CheckDB(ByVal mypath As String)
        Try

            ' This uses its own OLE DB connection, separate from Main_Connection, which is not
            ' open yet when Open_Connection calls this method.
            Dim MyConnString As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                         "Data Source=" & mypath
            'In a at design time thier is column if Barcode/Qty/DateTime is not present then add it
            Dim MyDataAdapter As New System.Data.OleDb.OleDbDataAdapter("Select top 1 * from tblData", MyConnString)

            Dim Data_Set As New DataSet
            Dim Data_Table As New DataTable
            Dim Column_List() As String


            ' These are the expected columns. An older file lacking some of them gets a
            ' semicolon-separated list of the missing names in strColumns.
            Column_List = {"ID", "Barcode", "Qty", "Date_Time", "DeviceID"}
            Dim strColumns As String
            strColumns = ""

            MyDataAdapter.Fill(Data_Set)

            Data_Table = Data_Set.Tables(0)

            Dim i1 As Integer
            Dim i2 As Integer

            ' For each expected name, the inner loop either exits early on a match or runs to the
            ' end. Only in the second case is i2 equal to Columns.Count after the loop, which
            ' marks the name as missing.
            For i1 = 0 To Column_List.Length - 1
                For i2 = 0 To (Data_Table.Columns.Count - 1)
                    If (Data_Table.Columns(i2).ColumnName = Column_List(i1)) Then
                        Exit For
                    End If
                Next
                ' Example: a file holding ID, Barcode and Qty leaves i2 at 3 for Date_Time and for
                ' DeviceID, so strColumns becomes "Date_Time;DeviceID;" and two ALTER statements
                ' run.
                If i2 = Data_Table.Columns.Count Then 'NOT FOUND SO THIS MUST BE ADDED BY FORMER INCOMPLETE VERSIONS
                    strColumns = strColumns & Column_List(i1) & ";"
                End If

            Next

            Data_Table.Dispose()
            Data_Table = Nothing

            Data_Set.Dispose()
            Data_Set = Nothing

            MyDataAdapter.Dispose()
            MyDataAdapter = Nothing


            ' Only the four non-ID names get an ALTER TABLE statement; a missing ID is recorded in
            ' strColumns but nothing acts on it. The tests are substring checks on strColumns.
            If strColumns <> "" Then
                Dim myCommand As New System.Data.OleDb.OleDbCommand

                myCommand.Connection = New System.Data.OleDb.OleDbConnection(MyConnString)
                myCommand.Connection.Open()

                If (strColumns.Contains("Barcode")) Then
                    myCommand.CommandText = "ALTER TABLE tblData ADD COLUMN Barcode TEXT(50)"
                    myCommand.ExecuteNonQuery()
                End If

                If (strColumns.Contains("Qty")) Then
                    myCommand.CommandText = "ALTER TABLE tblData ADD COLUMN Qty INTEGER"
                    myCommand.ExecuteNonQuery()
                End If
                If (strColumns.Contains("Date_Time")) Then
                    myCommand.CommandText = "ALTER TABLE tblData ADD COLUMN Date_Time TEXT(50)"
                    myCommand.ExecuteNonQuery()
                End If
                If (strColumns.Contains("DeviceID")) Then
                    myCommand.CommandText = "ALTER TABLE tblData ADD COLUMN DeviceID TEXT(50)"
                    myCommand.ExecuteNonQuery()
                End If

                myCommand.Connection.Close()
                myCommand.Dispose()
            End If

            Column_List = Nothing

        Catch ex As Exception
            Call ReportErrors("Database.vb", "Check Database", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a new Jet file and creates tblData in it. The table has an auto-number ID primary key
    ''' and the Barcode, Qty, Date_Time and DeviceID columns.
    ''' </summary>
    Public Sub CreateDB(ByVal mypath As String)
        Try
            Dim cat As ADOX.Catalog = New ADOX.Catalog
            Dim tbl As ADOX.Table
            Dim s As String
            Dim c As ADODB.Connection

            'Create Table with Auto Number Primary key
            tbl = New ADOX.Table

            c = New ADODB.Connection

            'Create Database before running
            'Create catalog and create DB
            s = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + mypath
            'Not compatible with access 2007+ databases.
            cat.Create(s)

            'Then create Connection
            c.Provider = "Microsoft.Jet.OLEDB.4.0"
            ' As in Open_Connection, the provider is set on its own, and the string holds only the
            ' path.
            c.ConnectionString = mypath
            'The next parameter CursorLocation is very important if we dont set it
            'then Me.DataGridView1.Refresh results into currentcy exception error
            'because dataset we have loaded gets the default cursortype which is
            'not updatable
            c.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            c.Open()

            'Assign catalog connection to created connection,
            cat.ActiveConnection = c

            'Create table
            tbl.Name = "tblData"
            ' ADOX makes provider properties such as AutoIncrement and Nullable available on a
            ' column only once the table has a parent catalog. That is why this is set before
            ' those properties are written.
            tbl.ParentCatalog = cat
            tbl.Columns.Append("ID", ADOX.DataTypeEnum.adInteger)
            ' AutoIncrement makes Jet number ID itself. The insert helper leaves ID out of its
            ' column list for this reason.
            tbl.Columns("ID").Properties("AutoIncrement").Value = True
            tbl.Columns.Append("Barcode", ADOX.DataTypeEnum.adVarWChar)
            tbl.Columns.Append("Qty", ADOX.DataTypeEnum.adInteger)
            tbl.Columns.Append("Date_Time", ADOX.DataTypeEnum.adVarWChar)
            tbl.Columns.Append("DeviceID", ADOX.DataTypeEnum.adVarWChar)
            tbl.Columns("DeviceID").Properties("Nullable").Value = True

            'Set Primary Key in "ID" field
            tbl.Keys.Append("PrimaryKey", ADOX.KeyTypeEnum.adKeyPrimary, "ID", "", "")

            'add table to database
            cat.Tables.Append(tbl)

            'Empty all variables and close connections
            c.Close()
            ' The file is complete once the table is appended, so this temporary connection is
            ' closed, and Open_Connection opens its own.
            c = Nothing

            tbl = Nothing
            cat = Nothing


        Catch ex As Exception
            Call ReportErrors("Database.vb", "Create Database", ex.Message)
        End Try

    End Sub
    Public Sub Close_Connection()
        Try
            ' Setting the field to Nothing makes the next Load_Data_Table or Execute_SQL call
            ' reopen through Open_Connection, which runs the create-or-check step again.
            If Not IsNothing(Main_Connection) Then
                Main_Connection.Close()
                Main_Connection = Nothing
            End If

        Catch ex As Exception
            Call ReportErrors("Database.vb", "Close Connection", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs SQL on the shared connection and copies every record into a new DataTable named
    ''' Table_Name.
    ''' </summary>
    Public Function Load_Data_Table(ByVal SQL As String, ByVal Table_Name As String) As DataTable

        Dim Records As ADODB.Recordset
        Dim i1 As Integer
        Dim Column As DataColumn
        Dim dr As DataRow
        Dim DT As New DataTable


        Try
            Records = New ADODB.Recordset
            ' Opens the shared connection if it is missing or closed. The second check below
            ' retries once if the first attempt left it closed.
            If Main_Connection Is Nothing OrElse Main_Connection.State = ADODB.ObjectStateEnum.adStateClosed Then
                Open_Connection()
            End If
            If Main_Connection.State = ADODB.ObjectStateEnum.adStateClosed Then
                Open_Connection()
            End If
            Records.ActiveConnection = Main_Connection
            Records.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            Records.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' Unspecified cursor and lock types leave the CursorType and LockType set above in use.
            Records.Open(SQL, , ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            DT.TableName = Table_Name
            For i1 = 0 To Records.Fields.Count - 1
                Column = New System.Data.DataColumn
                Column.ColumnName = Records.Fields(i1).Name
                ' Only three column types result. Boolean fields become Boolean columns, Double
                ' fields become Double columns, and every other type, including integers and
                ' dates, becomes a String column.
                Select Case Records.Fields(i1).Type
                    Case ADODB.DataTypeEnum.adBoolean
                        Column.DataType = System.Type.GetType("System.Boolean")
                    Case ADODB.DataTypeEnum.adDouble
                        Column.DataType = System.Type.GetType("System.Double")
                    Case ADODB.DataTypeEnum.adCurrency, ADODB.DataTypeEnum.adBSTR, ADODB.DataTypeEnum.adIDispatch, ADODB.DataTypeEnum.adError
                        Column.DataType = System.Type.GetType("System.String")
                    Case Else
                        Column.DataType = System.Type.GetType("System.String")
                End Select
                DT.Columns.Add(Column)
            Next
            While Not Records.EOF
                dr = DT.NewRow
                For i1 = 0 To Records.Fields.Count - 1
                    ' Each value is copied as text, and the DataTable converts it back to the
                    ' column type. Example: an integer field holding 5 becomes "5" in a String
                    ' column. Null fields are left unset, so they stay DBNull.
                    If Not IsDBNull(Records.Fields(i1).Value) Then
                        dr(i1) = Records.Fields(i1).Value.ToString
                    End If
                Next
                DT.Rows.Add(dr)
                Records.MoveNext()
            End While
            Records.Close()
        Catch ex As Exception
            ' On an error, Nothing is returned, so no caller takes what was read before the failure
            ' for the whole table.
            Call ReportErrors("Database.vb", "Load Data Table", ex.Message & " SQL: " & SQL)
            DT = Nothing
        Finally
        End Try

        Load_Data_Table = DT

    End Function
    ''' <summary>
    ''' Writes the pending changes in Data_Table to the table of the same name. Force_Save also
    ''' inserts added rows that already carry an ID. Replace_Table empties the stored table and
    ''' inserts every remaining row again.
    ''' </summary>
    Public Sub Save_Data_Set(ByVal Data_Table As DataTable, ByVal Force_Save As Boolean, ByVal Replace_Table As Boolean)
        Dim DT As New DataTable
        Dim i1 As Integer
        Dim SQL As String = ""

        ' An empty in-memory table clears the stored table entirely before the change check runs.
        If Data_Table.Rows.Count = 0 Then
            SQL = "Delete * from " & Data_Table.TableName
            Call Execute_SQL(SQL)
        End If

        ' GetChanges returns Nothing when no row is added, modified or deleted. In that case the
        ' connection is closed and nothing is written.
        DT = Data_Table.GetChanges
        If DT Is Nothing Then
            Call Close_Connection()
            Exit Sub
        End If

        If Replace_Table Then
            SQL = "Delete * from " & Data_Table.TableName
            Call Execute_SQL(SQL)
            ' Every stored row is gone now, so every row not deleted in memory is inserted again.
            DT = Data_Table.Copy
            For Each Row As DataRow In DT.Rows
                If Row.RowState <> DataRowState.Deleted Then
                    Row.AcceptChanges()
                    Row.SetAdded()
                End If
            Next
        End If

        If DT.Rows.Count > 0 Then
            Try
                For i1 = 0 To DT.Rows.Count - 1
                    Select Case DT.Rows(i1).RowState
                        Case DataRowState.Added
                            ' Without Force_Save or Replace_Table, an added row is inserted only
                            ' if its ID is DBNull. An added row that already has an ID is skipped.
                            If IsDBNull(DT.Rows(i1)("ID")) Or Force_Save Or Replace_Table Then
                                Call Add_Data_To_Table(DT, i1)
                            End If
                        Case DataRowState.Deleted
                            ' The helpers catch and report their own errors, so a failing row is
                            ' reported and the loop still goes on to the next row.
                            Call Delete_Data_From_Table(DT, i1)
                        Case DataRowState.Modified
                            Call Update_Data_In_Table(DT, i1)
                    End Select
                Next
            Catch ex As Exception
                Call ReportErrors("Database.vb", "Save Data Set", ex.ToString & " SQL: " & SQL)
            Finally
            End Try

        Else
            ' This message shows whenever the table being saved has no rows at this point.
            MsgBox("This Database has been locked. No changes can be saved", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
        End If


    End Sub
    ''' <summary>
    ''' Inserts row Index of DS into the table named DS.TableName, leaving ID to the database.
    ''' </summary>
    Public Sub Add_Data_To_Table(ByVal DS As DataTable, ByVal Index As Integer)
        Dim i1 As Integer
        Dim Last_Column As Integer
        Dim SQL As String = ""
        Dim Values As New System.Collections.Generic.List(Of Object)

        Try
            SQL = "Insert INTO " & DS.TableName
            SQL = SQL & " ("

            Last_Column = DS.Columns.Count - 1

            ' The column list skips ID and places a comma after every column except the last
            ' index. Example: columns ID, Barcode and Qty give "Insert INTO tblData (Barcode, Qty)
            ' Values (?, ?)".
            For i1 = 0 To Last_Column
                If DS.Columns(i1).ColumnName <> "ID" Then
                    SQL = SQL & DS.Columns(i1).ColumnName
                    If i1 <> Last_Column Then
                        SQL = SQL & ", "
                    End If
                End If
            Next
            SQL = SQL & ") "


            SQL = SQL & "Values ("


            ' This loop adds one "?" and one value for each column named in the first loop, in the
            ' same order, so each placeholder lines up with its parameter.
            For i1 = 0 To Last_Column
                If DS.Columns(i1).ColumnName <> "ID" Then
                    SQL = SQL + "?"
                    ' Null fields stay DBNull, so they are inserted as NULL. Jet converts the other
                    ' values to each column's type.
                    Values.Add(DS.Rows(Index)(i1))
                    If i1 <> Last_Column Then
                        SQL = SQL & ", "
                    End If
                End If
            Next

            SQL = SQL & ")"

            Call Execute_SQL_With_Values(SQL, Values)

        Catch ex As Exception
            Call ReportErrors("Cls_Common_Library", "Add_Data_To_Table", ex.Message & " SQL: " & SQL)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Runs a statement with no parameters on the shared connection, opening it first if needed.
    ''' </summary>
    Public Sub Execute_SQL(ByVal SQL As String)
        Try
            If Main_Connection Is Nothing OrElse Main_Connection.State <> ADODB.ObjectStateEnum.adStateOpen Then
                Call Open_Connection()
            End If
            Main_Connection.Execute(SQL)

        Catch ex As Exception
            ' Errors are reported and swallowed, so callers such as Save_Data_Set cannot tell
            ' whether the statement ran.
            Call ReportErrors("Cls_Common_Library", "Execute_SQL", ex.Message & " SQL: " & SQL)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Runs a statement with "?" placeholders, binding each entry of Values in list order.
    ''' </summary>
    Private Sub Execute_SQL_With_Values(ByVal SQL As String, ByVal Values As System.Collections.Generic.List(Of Object))
        Try
            If Main_Connection Is Nothing OrElse Main_Connection.State <> ADODB.ObjectStateEnum.adStateOpen Then
                Call Open_Connection()
            End If
            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = Main_Connection
            Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
            Cmd.CommandText = SQL
            For Each Value As Object In Values
                ' Parameters are positional, so Values must be in the same order as the "?" marks.
                ' Size is at least 1, so an empty string or a null still gets a valid parameter length.
                Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Value.ToString.Length), Value))
            Next
            ' Every parameter is sent as adVarWChar text, so Jet converts each value to its column
            ' type when the statement runs.
            Cmd.Execute()

        Catch ex As Exception
            Call ReportErrors("Cls_Common_Library", "Execute_SQL", ex.Message & " SQL: " & SQL)
        Finally
        End Try

    End Sub
    Public Sub Delete_Data_From_Table(ByVal DS As DataTable, ByVal Index As Integer)
        Dim SQL As String = ""

        Try

            SQL = "Delete from " & DS.TableName & vbNewLine
            SQL = SQL & "Where (" & vbNewLine
            ' The Original version is read because a row in the Deleted state has no current
            ' values. Example: a row whose ID was 7 gives "Delete from tblData Where ((ID = 7))".
            SQL = SQL & "(ID = " & DS.Rows(Index)("ID", DataRowVersion.Original).ToString & ")" & vbNewLine

            SQL = SQL & ")" & vbNewLine


            Call Execute_SQL(SQL)


        Catch ex As Exception
            Call ReportErrors("Cls_Common_Library", "Delete_Data_From_Table", ex.Message & " SQL: " & SQL)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal. Example: it's
    ''' becomes it''s. Text without a quote is returned unchanged.
    ''' </summary>
    Public Function Convert_SQL_Format(ByVal Value As String) As Object
        Convert_SQL_Format = Value
        If InStr(Value, Chr(39)) > 0 Then
            Convert_SQL_Format = Replace(Value, Chr(39), Chr(39) & Chr(39))
        End If
    End Function
    ''' <summary>
    ''' Updates every non-ID column of the stored row whose ID matches row Index of DS.
    ''' </summary>
    Public Sub Update_Data_In_Table(ByVal DS As DataTable, ByVal Index As Integer)
        Dim i1 As Integer
        Dim Last_Column As Integer
        Dim SQL As String = ""
        Dim Values As New System.Collections.Generic.List(Of Object)
        Try

            Last_Column = DS.Columns.Count - 1

            SQL = "Update " & DS.TableName & vbNewLine
            SQL = SQL & "Set "

            ' Each non-ID column adds a "name = ?" pair and its current value, keeping Values in
            ' placeholder order. Example: ID, Barcode and Qty with ID 7 give "Update tblData Set
            ' Barcode = ?, Qty = ? Where ((ID = 7))".
            For i1 = 0 To Last_Column
                If DS.Columns(i1).ColumnName <> "ID" Then
                    SQL = SQL & DS.Columns(i1).ColumnName + " = ?"
                    SQL = SQL + vbNewLine
                    Values.Add(DS.Rows(Index)(i1))

                    If i1 <> Last_Column Then
                        SQL = SQL & ", "
                    End If
                End If
            Next
            SQL = SQL & "Where (" & vbNewLine
            ' The current ID is used here. Save_Data_Set calls this only for Modified rows, whose
            ' current ID is readable.
            SQL = SQL & "(ID = " & DS.Rows(Index)("ID").ToString & ")" & vbNewLine

            SQL = SQL & ")" & vbNewLine

            Call Execute_SQL_With_Values(SQL, Values)
        Catch ex As Exception
            Call ReportErrors("Cls_Common_Library", "Update_Data_In_Table", ex.Message & " SQL: " & SQL)
        Finally

        End Try
    End Sub

End Module
