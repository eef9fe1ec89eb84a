' Part of the stand-in for System.Data.OleDb over the Jet provider: rewrites the Jet SQL forms
' that the project's statements use into SQLite's. Placeholders (? and @name) become @p0, @p1...
' in order; SELECT TOP n becomes LIMIT n; in CREATE TABLE and ALTER TABLE, AUTOINCREMENT becomes
' SQLite's, TEXT and MEMO compare without case as in Jet, and BIT/YESNO columns hold 0 instead
' of Null, as a Jet Yes/No field does; ALTER COLUMN rebuilds the table with the new type.
' True/False, joins in parentheses, LIKE with % and the Jet type names need no change.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSql

        Private Shared ReadOnly TopClause As New Regex("^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s+(\d+)\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly TableDefinition As New Regex("^\s*(CREATE|ALTER)\s+TABLE\s", RegexOptions.IgnoreCase)
        Private Shared ReadOnly CounterType As New Regex("\bAUTOINCREMENT(\s+PRIMARY\s+KEY)?", RegexOptions.IgnoreCase)
        Private Shared ReadOnly TextType As New Regex("\b(TEXT|MEMO)\b(\s*\(\s*\d+\s*\))?", RegexOptions.IgnoreCase)
        Private Shared ReadOnly YesNoType As New Regex("\b(BIT|YESNO)\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly AlterColumnStatement As New Regex("^\s*ALTER\s+TABLE\s+(\w+)\s+ALTER\s+COLUMN\s+(\w+)\s+(.+?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        ''' <summary>
        ''' Returns the statement in SQLite's form and, in parameterCount, how many placeholders
        ''' it holds. Quoted strings and [bracketed] names are copied as they are.
        ''' </summary>
        Friend Shared Function Translate(ByVal sql As String, ByRef parameterCount As Integer) As String
            Dim text As New Text.StringBuilder(sql.Length)
            Dim closing As Char = ChrW(0)
            parameterCount = 0
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If closing <> ChrW(0) Then
                    If c = closing Then closing = ChrW(0)
                    text.Append(c)
                ElseIf c = "'"c OrElse c = """"c Then
                    closing = c
                    text.Append(c)
                ElseIf c = "["c Then
                    closing = "]"c
                    text.Append(c)
                ElseIf c = "?"c OrElse c = "@"c Then
                    text.Append("@p").Append(parameterCount)
                    parameterCount += 1
                    If c = "@"c Then
                        While i + 1 < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i + 1)) OrElse sql(i + 1) = "_"c)
                            i += 1
                        End While
                    End If
                Else
                    text.Append(c)
                End If
                i += 1
            End While

            Dim result As String = TopClause.Replace(text.ToString(), "$1$3 LIMIT $2")
            If TableDefinition.IsMatch(result) Then result = TranslateTypes(result)
            Return result
        End Function

        Private Shared Function TranslateTypes(ByVal definition As String) As String
            definition = CounterType.Replace(definition, "INTEGER PRIMARY KEY AUTOINCREMENT")
            definition = TextType.Replace(definition, "$1$2 COLLATE NOCASE")
            Return YesNoType.Replace(definition, "$1 NOT NULL ON CONFLICT REPLACE DEFAULT 0")
        End Function

        Friend Shared Function IsAlterColumn(ByVal sql As String) As Boolean
            Return AlterColumnStatement.IsMatch(sql)
        End Function

        ''' <summary>
        ''' ALTER TABLE t ALTER COLUMN c type: SQLite has no such statement, so the table is
        ''' renamed, made again from its own definition with the column's new type, filled from
        ''' the old one and the old one dropped, all in one transaction.
        ''' </summary>
        Friend Shared Function AlterColumn(ByVal command As SqliteCommand, ByVal sql As String) As Integer
            Dim statement As Match = AlterColumnStatement.Match(sql)
            Dim table As String = statement.Groups(1).Value
            Dim column As String = statement.Groups(2).Value
            Dim definition As String = Nothing

            command.CommandText = "SELECT name, sql FROM sqlite_master WHERE type = 'table' AND name = @p0 COLLATE NOCASE"
            command.Parameters.Add(New SqliteParameter("@p0", table))
            Using reader As SqliteDataReader = command.ExecuteReader()
                If reader.Read() Then
                    table = reader.GetString(0)
                    definition = reader.GetString(1)
                End If
            End Using
            command.Parameters.Clear()
            If definition Is Nothing Then Throw New InvalidOperationException("The table '" & table & "' does not exist.")

            Dim columnDefinition As New Regex("([(,]\s*)" & Regex.Escape(column) & "\s[^,]*?(?=\s*,|\s*\)\s*$)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not columnDefinition.IsMatch(definition) Then Throw New InvalidOperationException("The field '" & column & "' does not exist in '" & table & "'.")
            definition = columnDefinition.Replace(definition, "${1}" & column & " " & TranslateTypes(statement.Groups(3).Value), 1)

            Dim oldTable As String = "[" & table & "_JetAlterColumn]"
            Using transaction As SqliteTransaction = command.Connection.BeginTransaction()
                For Each part As String In New String() {"ALTER TABLE [" & table & "] RENAME TO " & oldTable, definition, "INSERT INTO [" & table & "] SELECT * FROM " & oldTable, "DROP TABLE " & oldTable}
                    command.CommandText = part
                    command.ExecuteNonQuery()
                Next
                transaction.Commit()
            End Using
            Return 0
        End Function

    End Class

End Namespace
