Imports System.Data
Imports System.IO
Module modDatabaseConnection

    Public cn = New OleDb.OleDbConnection
    Function conStr() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CurrentDatabase & ";Persist Security Info=True;Jet OLEDB:Database Password=<DB_PASSWORD>"
    End Function

    ''' <summary>
    ''' Opens the connection to the database
    ''' </summary>
    Public Sub OpenCon()
        cn.ConnectionString = conStr()

        'Open connection
        Try
            cn.Open()
            MsgBox("Opened")
            CloseCon()
        Catch ex As Exception
            LogError(ex)
            MsgBox("Could not open connection")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Closes the connection to the database
    ''' </summary>
    Public Sub CloseCon()
        'Close connection
        Try
            cn.Close()
            MsgBox("closed")
        Catch ex As Exception
            LogError(ex)
            MsgBox("Could not close connection")
        End Try
    End Sub

    ''' <summary>
    ''' Used for Insert, Update or Delete Queries
    ''' </summary>
    Public Sub ExecuteNonResultQuery(ByVal query As String, ByVal ParamArray values() As Object)

        'Create an OLEDB connection
        Dim localCon As New OleDb.OleDbConnection

        'set the connection string of the connection 
        localCon.ConnectionString = conStr

        'create a data adapter
        Dim da As New OleDb.OleDbDataAdapter(query, localCon)
        For Each value As Object In values
            da.SelectCommand.Parameters.AddWithValue("?", value)
        Next

        'create a data table
        Dim dt As New DataTable

        Try
            localCon.Open()
            da.FillSchema(dt, SchemaType.Source)
            da.Fill(dt)
        Catch ex As Exception
            LogError(ex, query)
            ShowError("An ERROR has occured. Please check the log file for details.")
            Throw ex
        Finally
            da.Dispose()
            localCon.Close()
        End Try

    End Sub

    Public Function ExecuteResultQuery(ByVal query As String, ByVal ParamArray values() As Object) As DataTable

        'Create an OLEDB connection
        Dim localCon As New OleDb.OleDbConnection

        'set the connection string of the connection 
        localCon.ConnectionString = conStr

        'create a data adapter
        Dim da As New OleDb.OleDbDataAdapter(query, localCon)
        For Each value As Object In values
            da.SelectCommand.Parameters.AddWithValue("?", value)
        Next

        'create a data table
        Dim dt As New DataTable

        Try
            localCon.Open()
            da.FillSchema(dt, SchemaType.Source)
            da.Fill(dt)
        Catch ex As Exception
            LogError(ex, query)
            ShowError("An ERROR has occured. Please check the log file for details.")
            Throw ex
        Finally
            da.Dispose()
            localCon.Close()
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Makes the survey tables in CurrentDatabase from the schema script that ships beside the
    ''' program, one statement at a time.
    ''' </summary>
    Public Sub CreateSurveyTables()
        For Each statement As String In File.ReadAllText(Application.StartupPath & "\Schema.sql").Split(";"c)
            If statement.Trim() <> "" Then ExecuteNonResultQuery(statement)
        Next
    End Sub

    Public Function safesql(ByVal str As String) As String

        str = str.Replace("'", "''")
        Return str

    End Function
End Module
