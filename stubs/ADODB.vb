' Stand-in for the ADODB COM library (ADO): hands the Jet calls on to SQLite through Mono.Data.Sqlite.
Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adDate = 7
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Friend Sqlite As Mono.Data.Sqlite.SqliteConnection
        Friend Transaction As Mono.Data.Sqlite.SqliteTransaction

        ' Opens the file named by "Data Source=" in the Jet connection string; a missing file fails as in Jet.
        Public Sub Open(ByVal ConnectionString As String)
            Dim strPath As String = ""
            For Each strPart As String In ConnectionString.Split(";"c)
                If strPart.Trim().StartsWith("Data Source=", StringComparison.OrdinalIgnoreCase) Then
                    strPath = strPart.Substring(strPart.IndexOf("="c) + 1).Trim().Replace("\", "/")
                End If
            Next
            Sqlite = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & strPath & ";FailIfMissing=True")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Sub BeginTrans()
            Transaction = Sqlite.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            Transaction.Commit()
            Transaction = Nothing
        End Sub

        Public Sub RollbackTrans()
            Transaction.Rollback()
            Transaction = Nothing
        End Sub
    End Class

    Public Class Field
        Public ReadOnly Property Value As Object

        Friend Sub New(ByVal objValue As Object)
            Value = objValue
        End Sub
    End Class

    Public Class Fields
        Friend Items As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Looks up by column name only, whereas ADO's Fields.Item also takes the column's
        ''' position.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As String) As Field
            Get
                Return Items(Index)
            End Get
        End Property
    End Class

    Public Class Recordset
        Private prv_objRows As New List(Of Fields)
        Private prv_intRow As Integer

        ' Only static cursors are used: all rows are read here, so no reader stays open on the file.
        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection, ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum)
            Using objCommand As New Mono.Data.Sqlite.SqliteCommand(Source, ActiveConnection.Sqlite, ActiveConnection.Transaction)
                Using objReader As Mono.Data.Sqlite.SqliteDataReader = objCommand.ExecuteReader()
                    Do While objReader.Read()
                        Dim objFields As New Fields
                        For i As Integer = 0 To objReader.FieldCount - 1
                            objFields.Items(objReader.GetName(i)) = New Field(objReader.GetValue(i))
                        Next
                        prv_objRows.Add(objFields)
                    Loop
                End Using
            End Using
            prv_intRow = 0
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return prv_intRow >= prv_objRows.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return prv_objRows.Count
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return prv_objRows(prv_intRow)
            End Get
        End Property

        Public Sub MoveNext()
            prv_intRow += 1
        End Sub

        Public Sub Close()
            prv_objRows.Clear()
        End Sub
    End Class

    Public Class Parameter
        Friend Value As Object
    End Class

    Public Class Parameters
        Friend Items As New List(Of Parameter)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Sub Append(ByVal Object1 As Parameter)
            Items.Add(Object1)
        End Sub

        Public Sub Delete(ByVal Index As Integer)
            Items.RemoveAt(Index)
        End Sub
    End Class

    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New Parameters

        ''' <summary>
        ''' Only Value is kept. The name, type, direction and size, which ADO applies to the
        ''' parameter, are ignored, so SQLite binds the value as it is.
        ''' </summary>
        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum, ByVal Size As Integer, ByVal Value As Object) As Parameter
            Return New Parameter With {.Value = Value}
        End Function

        ' The "?" placeholders take the parameters in the order they were appended.
        Public Sub Execute()
            ' Unlike ADO's Execute, this returns no Recordset, so any rows the statement yields
            ' are dropped.
            Using objCommand As New Mono.Data.Sqlite.SqliteCommand(CommandText, ActiveConnection.Sqlite, ActiveConnection.Transaction)
                For Each objParameter As Parameter In Parameters.Items
                    objCommand.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = objParameter.Value})
                Next
                objCommand.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
