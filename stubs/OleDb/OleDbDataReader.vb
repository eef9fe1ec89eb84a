' Stand-in for System.Data.OleDb.OleDbDataReader over the Jet provider: reads a SQLite result and
' gives the values in the types Jet gives them: whole numbers as Integer (Jet has no 64-bit
' column), dates parsed from the text the project writes into them, and Yes/No columns that a
' new row may leave empty (AllowDBNull) while Memo and OLE Object columns count as long.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _command As SqliteCommand
        Private ReadOnly _reader As SqliteDataReader

        Friend Sub New(ByVal command As SqliteCommand, ByVal reader As SqliteDataReader)
            _command = command
            _reader = reader
        End Sub

        Public Overrides Function Read() As Boolean
            Return _reader.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return _reader.NextResult()
        End Function

        Public Overrides Sub Close()
            If Not _reader.IsClosed Then _reader.Close()
            _command.Dispose()
        End Sub

        Public Overrides ReadOnly Property IsClosed() As Boolean
            Get
                Return _reader.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property Depth() As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount() As Integer
            Get
                Return _reader.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property VisibleFieldCount() As Integer
            Get
                Return _reader.VisibleFieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows() As Boolean
            Get
                Return _reader.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected() As Integer
            Get
                Return _reader.RecordsAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetSchemaTable() As DataTable
            Dim schema As DataTable = _reader.GetSchemaTable()
            ' A join repeats each table's keys in its rows, and Jet reports no key for it.
            Dim isJoin As Boolean = schema.DefaultView.ToTable(True, "BaseTableName").Rows.Count > 1
            For Each row As DataRow In schema.Rows
                If isJoin Then row("IsKey") = False : row("IsUnique") = False
                If row("DataType") Is GetType(Long) Then row("DataType") = GetType(Integer)
                If row("DataType") Is GetType(Boolean) Then row("AllowDBNull") = True
                Select Case row("DataTypeName").ToString().ToUpperInvariant()
                    Case "MEMO", "OLEOBJECT"
                        row("IsLong") = True
                End Select
            Next
            Return schema
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return _reader.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return _reader.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            ' Gives the type name declared for the SQLite column, such as MEMO or OLEOBJECT as
            ' written in the table, not the DBTYPE_ names that the real reader returns.
            Return _reader.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Dim fieldType As Type = _reader.GetFieldType(ordinal)
            If fieldType Is GetType(Long) Then Return GetType(Integer)
            Return fieldType
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return _reader.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            If _reader.IsDBNull(ordinal) Then Return DBNull.Value
            If _reader.GetFieldType(ordinal) Is GetType(DateTime) Then Return DateTime.Parse(_reader.GetString(ordinal))
            Dim value As Object = _reader.GetValue(ordinal)
            If TypeOf value Is Long Then
                Dim number As Long = CLng(value)
                If number >= Integer.MinValue AndAlso number <= Integer.MaxValue Then Return CInt(number)
            End If
            Return value
        End Function

        Public Overrides Function GetValues(ByVal values As Object()) As Integer
            Dim count As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To count - 1
                values(i) = GetValue(i)
            Next
            Return count
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Byte(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _reader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Char(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _reader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        ''' <summary>
        ''' This getter and the other typed getters go through Convert, so GetDouble on an Integer
        ''' column works here, while the real reader throws InvalidCastException when the column
        ''' holds another type.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return _reader.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        ''' <summary>
        ''' A null field gives an empty string here, because Convert.ToString turns DBNull into one,
        ''' while the real GetString throws InvalidCastException.
        ''' </summary>
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal))
        End Function

        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return New DbEnumerator(Me)
        End Function
    End Class

End Namespace
