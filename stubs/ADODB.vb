' STAND-IN for ActiveX Data Objects (ADODB), a Windows COM library: only the members that
' DatabaseFunctions.vb calls, with ADO's documented enum values. The work goes to SQLite through Jet.vb.
Namespace ADODB
    Public Enum CursorLocationEnum
        adUseClient = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockOptimistic = 3
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum CommandTypeEnum
        adCmdText = 1
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adDouble = 5
        adCurrency = 6
        adBSTR = 8
        adIDispatch = 9
        adError = 10
        adBoolean = 11
        adVarWChar = 202
    End Enum

    Public Class Connection
        Public Provider As String
        Public ConnectionString As String
        Public CursorLocation As CursorLocationEnum
        Friend Sqlite As Mono.Data.Sqlite.SqliteConnection

        Public ReadOnly Property State() As ObjectStateEnum
            Get
                Return If(Sqlite Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        Public Sub Open()
            Sqlite = Jet.Open(ConnectionString)
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Sub Execute(ByVal SQL As String)
            Jet.Command(Sqlite, SQL, Nothing).ExecuteNonQuery()
        End Sub
    End Class

    Public Class Field
        Public Name As String
        Public Type As DataTypeEnum
        Public Value As Object
    End Class

    Public Class Fields
        Inherits System.Collections.Generic.List(Of Field)
    End Class

    ''' <summary>
    ''' Reads the whole result when it opens; Fields then holds the current row.
    ''' </summary>
    Public Class Recordset
        Public ActiveConnection As Connection
        Public CursorType As CursorTypeEnum
        Public LockType As LockTypeEnum
        Public ReadOnly Fields As New Fields
        Private ReadOnly Rows As New System.Collections.Generic.List(Of Object())
        Private Position As Integer

        ''' <summary>
        ''' Open ignores its Connection, cursor and lock arguments and reads through
        ''' ActiveConnection, unlike ADO, where a Connection argument sets the connection the
        ''' recordset uses.
        ''' </summary>
        Public Sub Open(ByVal Source As String, Optional ByVal Connection As Object = Nothing, Optional ByVal Cursor_Type As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal Lock_Type As LockTypeEnum = LockTypeEnum.adLockUnspecified)
            Using Reader As System.Data.IDataReader = Jet.Command(ActiveConnection.Sqlite, Source, Nothing).ExecuteReader()
                For i1 As Integer = 0 To Reader.FieldCount - 1
                    Fields.Add(New Field With {.Name = Reader.GetName(i1), .Type = Field_Type(Reader.GetDataTypeName(i1))})
                Next
                While Reader.Read()
                    Dim Row(Reader.FieldCount - 1) As Object
                    Reader.GetValues(Row)
                    Rows.Add(Row)
                End While
            End Using
            Position = -1
            MoveNext()
        End Sub

        Private Shared Function Field_Type(ByVal Declared As String) As DataTypeEnum
            Declared = Declared.ToUpperInvariant()
            If Declared.Contains("INT") Then Return DataTypeEnum.adInteger
            If Declared.Contains("BOOL") OrElse Declared.Contains("BIT") Then Return DataTypeEnum.adBoolean
            If Declared.Contains("DOUB") OrElse Declared.Contains("REAL") OrElse Declared.Contains("FLOA") Then Return DataTypeEnum.adDouble
            Return DataTypeEnum.adVarWChar
        End Function

        Public ReadOnly Property EOF() As Boolean
            Get
                Return Position >= Rows.Count
            End Get
        End Property

        Public Sub Close()
            Rows.Clear()
            Fields.Clear()
        End Sub

        Public Sub MoveNext()
            Position = Position + 1
            If EOF Then Exit Sub
            For i1 As Integer = 0 To Fields.Count - 1
                Fields(i1).Value = Rows(Position)(i1)
            Next
        End Sub
    End Class

    Public Class Parameter
        Public Value As Object
    End Class

    Public Class Parameters
        Inherits System.Collections.Generic.List(Of Parameter)

        Public Sub Append(ByVal Item As Parameter)
            Add(Item)
        End Sub
    End Class

    Public Class Command
        Public ActiveConnection As Connection
        Public CommandType As CommandTypeEnum
        Public CommandText As String
        Public ReadOnly Parameters As New Parameters

        ''' <summary>
        ''' Only the value is kept: the name, type, direction and size are ignored, unlike ADO,
        ''' whose parameter holds them all.
        ''' </summary>
        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum, ByVal Size As Integer, ByVal Value As Object) As Parameter
            Return New Parameter With {.Value = Value}
        End Function

        Public Sub Execute()
            Jet.Command(ActiveConnection.Sqlite, CommandText, Parameters.ConvertAll(Function(Item) Item.Value)).ExecuteNonQuery()
        End Sub
    End Class
End Namespace
