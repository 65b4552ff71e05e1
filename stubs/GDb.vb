' Stand-in for the host program's database layer: not the host's code. The host's database is
' replaced by PostgreSQL (stubs/db); the stand-in entities read and write their rows here, matching
' columns to their public fields by name. Values always travel as parameters.
Imports System.Reflection
Imports Npgsql

Namespace GBasic
    Friend Module GDb
        Private _connection As NpgsqlConnection
        Private _transaction As NpgsqlTransaction
        Private _explicit As Boolean

        ''' <summary>
        ''' Opens the connection named by the ConnectionString setting; False when it fails.
        ''' </summary>
        Friend Function Open() As Boolean
            Try
                If _connection Is Nothing Then
                    _connection = New NpgsqlConnection(GGBasic.Setting("ConnectionString"))
                    _connection.Open()
                End If
                Return True
            Catch ex As Exception
                _connection = Nothing
                Console.Error.WriteLine(ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Runs a statement; one that fails ends the transaction it ran in, rolled back.
        ''' </summary>
        Private Function Run(Of T)(sql As String, args() As Object, action As Func(Of NpgsqlCommand, T)) As T
            Dim cmd As New NpgsqlCommand(sql, _connection, _transaction)
            For i = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(args(i), DBNull.Value))
            Next
            Try
                Return action(cmd)
            Catch ex As PostgresException When _transaction IsNot Nothing
                EndTransaction(False)
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Runs a query; its parameters are @p0, @p1, ... in the order of args.
        ''' </summary>
        Friend Function Table(sql As String, ParamArray args() As Object) As DataTable
            Return Run(sql, args, Function(cmd)
                                      Dim result As New DataTable
                                      Using reader = cmd.ExecuteReader()
                                          result.Load(reader)
                                      End Using
                                      Return result
                                  End Function)
        End Function

        ''' <summary>
        ''' Outside BeginTransaction, a change without commit opens a transaction that the next
        ''' change with commit closes, so both are seen together.
        ''' </summary>
        Friend Function Execute(sql As String, commit As Boolean, ParamArray args() As Object) As Integer
            If _transaction Is Nothing Then _transaction = _connection.BeginTransaction()
            Dim count = Run(sql, args, Function(cmd) cmd.ExecuteNonQuery())
            If commit AndAlso Not _explicit AndAlso _transaction IsNot Nothing Then
                _transaction.Commit()
                _transaction = Nothing
            End If
            Return count
        End Function

        Friend Sub BeginTransaction()
            If _transaction Is Nothing Then _transaction = _connection.BeginTransaction()
            _explicit = True
        End Sub

        Friend Sub EndTransaction(commit As Boolean)
            If _transaction IsNot Nothing Then
                If commit Then _transaction.Commit() Else _transaction.Rollback()
            End If
            _transaction = Nothing
            _explicit = False
        End Sub

        ''' <summary>
        ''' Fills obj from the first row of table that matches where; False when there is none.
        ''' </summary>
        Friend Function Load(obj As Object, tableName As String, where As String, ParamArray args() As Object) As Boolean
            Dim rows = Table("SELECT * FROM " & tableName & " WHERE " & where, args)
            If rows.Rows.Count = 0 Then Return False
            Fill(obj, rows.Rows(0))
            Return True
        End Function

        Friend Sub Fill(obj As Object, row As DataRow)
            For Each f In obj.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                If row.Table.Columns.Contains(f.Name) Then f.SetValue(obj, FromDb(f.GetValue(obj), f.FieldType, row(f.Name)))
            Next
        End Sub

        ''' <summary>
        ''' Inserts obj's fields that table has as columns; False, with the host's last error set, when
        ''' the database refuses the row.
        ''' </summary>
        Friend Function Insert(obj As Object, tableName As String, commit As Boolean) As Boolean
            Dim columns = Table("SELECT * FROM " & tableName & " WHERE FALSE").Columns
            Dim names As New List(Of String), values As New List(Of Object)
            For Each f In obj.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                If columns.Contains(f.Name) Then
                    names.Add(f.Name)
                    values.Add(ToDb(f.GetValue(obj)))
                End If
            Next
            Dim marks = Enumerable.Range(0, names.Count).Select(Function(i) "@p" & i)
            Try
                Return Execute("INSERT INTO " & tableName & " (" & String.Join(",", names) & ") VALUES (" & String.Join(",", marks) & ")", commit, values.ToArray()) = 1
            Catch ex As PostgresException
                Call New GBGlobal().GB.Error.InitWithString(ex.MessageText, GDeclaration.EErrorLevel.EError, tableName, "AddNew", "", "", 0, "")
                Return False
            End Try
        End Function

        Private Function FromDb(current As Object, type As Type, value As Object) As Object
            Dim isNull = IsDBNull(value)
            If type Is GetType(GBString) Then
                Dim s = If(DirectCast(current, GBString), New GBString) : s.SQLToVB(value) : Return s
            ElseIf type Is GetType(GBDouble) Then
                Dim d = If(DirectCast(current, GBDouble), New GBDouble) : d.SQLToVB(value) : Return d
            ElseIf type Is GetType(GBDate) Then
                Dim d = If(DirectCast(current, GBDate), New GBDate) : d.SQLToVB(value) : Return d
            ElseIf type Is GetType(GBBoolean) Then
                Return New GBBoolean(Not isNull AndAlso CBool(value))
            ElseIf type Is GetType(GBInteger) Then
                Return If(isNull, Nothing, New GBInteger With {.Value = CInt(value)})
            ElseIf isNull Then
                Return current
            ElseIf type.IsEnum Then
                Return [Enum].ToObject(type, CInt(value))
            Else
                Return Convert.ChangeType(value, type)
            End If
        End Function

        Private Function ToDb(value As Object) As Object
            If TypeOf value Is GBString Then Return DirectCast(value, GBString).Value
            If TypeOf value Is GBDouble Then Return If(DirectCast(value, GBDouble).DoubleIsNull, DBNull.Value, CObj(DirectCast(value, GBDouble).Value))
            If TypeOf value Is GBDate Then Return If(DirectCast(value, GBDate).Value = Date.MinValue, DBNull.Value, CObj(DirectCast(value, GBDate).Value))
            If TypeOf value Is GBBoolean Then Return DirectCast(value, GBBoolean).Value
            If TypeOf value Is GBInteger Then Return DirectCast(value, GBInteger).Value
            If value IsNot Nothing AndAlso value.GetType().IsEnum Then Return CInt(value)
            Return If(value, DBNull.Value)
        End Function
    End Module
End Namespace

Namespace GBasic
    ''' <summary>
    ''' The rows of a FindFirst... query, handed out one at a time by the FindNext... calls.
    ''' </summary>
    Friend Class GDbCursor
        Private ReadOnly _rows As DataTable
        Private _index As Integer = -1

        Friend Sub New(rows As DataTable)
            _rows = rows
        End Sub

        ''' <summary>
        ''' Moves to the next row and fills obj from it; False past the last row.
        ''' </summary>
        Friend Function [Next](obj As Object) As Boolean
            _index += 1
            If _index >= _rows.Rows.Count Then Return False
            If obj IsNot Nothing Then GDb.Fill(obj, Row)
            Return True
        End Function

        Friend ReadOnly Property Row As DataRow
            Get
                Return _rows.Rows(_index)
            End Get
        End Property
    End Class
End Namespace
