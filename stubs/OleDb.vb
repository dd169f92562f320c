' Stand-in for the Jet/Access OLE DB engine (Microsoft.Jet.OLEDB.4.0), which can't be had here.
' It keeps the program's database in an SQLite file of the same name, through Mono's
' Mono.Data.Sqlite, and runs the program's Jet SQL as Jet does, translating only what the program
' sends: DELETE * FROM, an unaliased aggregate (named Expr1000 as Jet names it), the literals True
' and False (Jet's -1 and 0), and text columns that compare and sort without regard to case.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Connection As SqliteConnection

        ''' <summary>
        ''' Opens the file named by Data Source; as with Jet, a file that doesn't exist is an error.
        ''' The password part is ignored.
        ''' </summary>
        Public Sub Open()
            Dim builder As New System.Data.Common.DbConnectionStringBuilder()
            builder.ConnectionString = ConnectionString
            Dim file As String = ""
            If builder.ContainsKey("Data Source") Then file = CStr(builder("Data Source")).Replace("\", "/")
            If file = "" OrElse Not IO.File.Exists(file) Then
                Throw New IO.FileNotFoundException("Could not find file '" & file & "'.", file)
            End If
            Connection = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
            Connection.Open()
        End Sub

        Public Sub Close()
            If Connection IsNot Nothing Then Connection.Close()
            Connection = Nothing
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>Jet's OLE DB parameters are positional (?), so the name is not used.</summary>
        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public ReadOnly Property SelectCommand As New OleDbCommand
        Private ReadOnly connection As OleDbConnection
        Private executed As Boolean

        Public Sub New(ByVal query As String, ByVal connection As OleDbConnection)
            SelectCommand.CommandText = query
            Me.connection = connection
        End Sub

        Public Function FillSchema(ByVal table As DataTable, ByVal type As SchemaType) As DataTable()
            If Not IsQuery() Then
                Execute()
                Return New DataTable() {}
            End If
            Using adapter As New SqliteDataAdapter(CreateCommand())
                Return New DataTable() {adapter.FillSchema(table, type)}
            End Using
        End Function

        Public Function Fill(ByVal table As DataTable) As Integer
            If Not IsQuery() Then Return Execute()
            Using adapter As New SqliteDataAdapter(CreateCommand())
                Return adapter.Fill(table)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Private Function IsQuery() As Boolean
            Return Regex.IsMatch(SelectCommand.CommandText, "^\s*SELECT\b", RegexOptions.IgnoreCase)
        End Function

        ''' <summary>An INSERT, UPDATE, DELETE or CREATE runs once, whether FillSchema or Fill comes first.</summary>
        Private Function Execute() As Integer
            If executed Then Return 0
            executed = True
            Using command As SqliteCommand = CreateCommand()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Private Function CreateCommand() As SqliteCommand
            Dim command As New SqliteCommand(Translate(SelectCommand.CommandText), connection.Connection)
            For Each value As Object In SelectCommand.Parameters.Values
                command.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            Return command
        End Function

        ''' <summary>
        ''' Rewrites the Jet dialect into SQLite's; quoted text is left as it is.
        ''' </summary>
        Friend Shared Function Translate(ByVal sql As String) As String
            ' The odd pieces are the quoted literals.
            Dim parts() As String = Regex.Split(sql, "('(?:[^']|'')*')")
            Dim createTable As Boolean = Regex.IsMatch(sql, "^\s*CREATE\s+TABLE\b", RegexOptions.IgnoreCase)
            For i As Integer = 0 To parts.Length - 1 Step 2
                parts(i) = Regex.Replace(parts(i), "\bTrue\b", "-1", RegexOptions.IgnoreCase)
                parts(i) = Regex.Replace(parts(i), "\bFalse\b", "0", RegexOptions.IgnoreCase)
                If createTable Then parts(i) = Regex.Replace(parts(i), "\bTEXT\b", "TEXT COLLATE NOCASE", RegexOptions.IgnoreCase)
            Next
            parts(0) = Regex.Replace(parts(0), "^(\s*DELETE)\s*\*\s*(FROM\b)", "$1 $2", RegexOptions.IgnoreCase)

            ' Jet names the unaliased expressions of a select list Expr1000, Expr1001, ...
            Dim selectList As Group = Regex.Match(parts(0), "^\s*SELECT\b(.*?)\bFROM\b", RegexOptions.IgnoreCase Or RegexOptions.Singleline).Groups(1)
            If selectList.Success Then
                Dim number As Integer = 999
                Dim named As String = Regex.Replace(selectList.Value, "\b(SUM|COUNT|AVG|MIN|MAX)\s*\([^()]*\)(?!\s*AS\b)",
                                                    Function(m As Match)
                                                        number += 1
                                                        Return m.Value & " AS Expr" & number
                                                    End Function, RegexOptions.IgnoreCase)
                parts(0) = parts(0).Substring(0, selectList.Index) & named & parts(0).Substring(selectList.Index + selectList.Length)
            End If
            Return String.Concat(parts)
        End Function
    End Class

End Namespace
