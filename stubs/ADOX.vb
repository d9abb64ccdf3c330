' STAND-IN for ADO Extensions (ADOX), a Windows COM library: only the members that CreateDB calls.
' The catalog is an SQLite file; Tables.Append creates the table through its ActiveConnection.
Namespace ADOX
    Public Enum DataTypeEnum
        adInteger = 3
        adVarWChar = 202
    End Enum

    Public Enum KeyTypeEnum
        adKeyPrimary = 1
    End Enum

    Public Class Catalog
        Public ActiveConnection As ADODB.Connection
        Public ReadOnly Tables As New Tables

        ''' <summary>
        ''' Create only makes an empty file and leaves ActiveConnection unset, unlike ADOX, which
        ''' opens a connection to the new database and assigns it to ActiveConnection.
        ''' </summary>
        Public Sub Create(ByVal ConnectString As String)
            Dim Path As String = Jet.Data_Source(ConnectString)
            If IO.File.Exists(Path) Then Throw New InvalidOperationException("Database already exists.")
            Mono.Data.Sqlite.SqliteConnection.CreateFile(Path)
        End Sub
    End Class

    Public Class Tables
        ''' <summary>
        ''' Creates the table with its columns. Columns are NOT NULL unless made Nullable; an
        ''' AutoIncrement column is numbered by the database and serves as the table's primary key.
        ''' </summary>
        Public Sub Append(ByVal Item As Table)
            Dim Parts As New System.Collections.Generic.List(Of String)
            For Each Column As Column In Item.Columns
                If Column.Properties("AutoIncrement").Value = True Then
                    Parts.Add(Column.Name & " INTEGER PRIMARY KEY AUTOINCREMENT")
                Else
                    Parts.Add(Column.Name & If(Column.Type = DataTypeEnum.adInteger, " INTEGER", " TEXT") & If(Column.Properties("Nullable").Value = True, "", " NOT NULL"))
                End If
            Next
            For Each Key As Key In Item.Keys
                If Key.Type = KeyTypeEnum.adKeyPrimary AndAlso Not Item.Columns(Key.Column).Properties("AutoIncrement").Value = True Then
                    Parts.Add("PRIMARY KEY (" & Key.Column & ")")
                End If
            Next
            Item.ParentCatalog.ActiveConnection.Execute("CREATE TABLE " & Item.Name & " (" & String.Join(", ", Parts) & ")")
        End Sub
    End Class

    Public Class Table
        Public Name As String
        Public ParentCatalog As Catalog
        Public ReadOnly Columns As New Columns
        Public ReadOnly Keys As New Keys
    End Class

    Public Class [Property]
        Public Value As Object = False
    End Class

    Public Class Column
        Public Name As String
        Public Type As DataTypeEnum
        Private ReadOnly Named_Properties As New System.Collections.Generic.Dictionary(Of String, [Property])

        Public ReadOnly Property Properties(ByVal Name As String) As [Property]
            Get
                If Not Named_Properties.ContainsKey(Name) Then Named_Properties(Name) = New [Property]
                Return Named_Properties(Name)
            End Get
        End Property
    End Class

    Public Class Columns
        Inherits System.Collections.Generic.List(Of Column)

        Public Sub Append(ByVal Name As String, ByVal Type As DataTypeEnum)
            Add(New Column With {.Name = Name, .Type = Type})
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As Column
            Get
                Return Find(Function(Column) Column.Name = Name)
            End Get
        End Property
    End Class

    Public Class Key
        Public Name As String
        Public Type As KeyTypeEnum
        Public Column As String
    End Class

    Public Class Keys
        Inherits System.Collections.Generic.List(Of Key)

        ''' <summary>
        ''' The key's name and related table and column are dropped, and Tables.Append builds only
        ''' primary keys, unlike ADOX, which also creates unique and foreign keys.
        ''' </summary>
        Public Sub Append(ByVal Name As String, ByVal Type As KeyTypeEnum, ByVal Column As String, ByVal RelatedTable As String, ByVal RelatedColumn As String)
            Add(New Key With {.Name = Name, .Type = Type, .Column = Column})
        End Sub
    End Class
End Namespace
