Public Class frmDatabase

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ExitApplication()
    End Sub

    ''' <summary>
    ''' Creates DatabasePath\name.mdb from the schema script that ships beside the program, one
    ''' statement at a time, then goes on to choosing the college, as frmSelectDatabase does for a
    ''' database without one.
    ''' </summary>
    Private Sub cmdCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreate.Click
        Dim name As String = Trim(txtName.Text)
        If name = "" Then
            ShowMessage("Please enter a name for the new database.", "User Message")
            Exit Sub
        End If
        Dim path As String = DatabasePath & "\" & name & ".mdb"
        If System.IO.File.Exists(path) Then
            ShowMessage("A database with this name already exists. Please enter another name.", "User Message")
            Exit Sub
        End If

        Try
            System.IO.File.Create(path).Dispose()
        Catch ex As Exception
            ShowMessage("A database can't have this name. Please enter another name.", "User Message")
            Exit Sub
        End Try
        Me.Cursor = Cursors.WaitCursor
        CurrentDatabase = path
        Try
            CreateSurveyTables()
        Catch ex As Exception
            ' A database that could not be built is removed, so it is never listed.
            CurrentDatabase = ""
            System.IO.File.Delete(path)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default

        frmSelectCollege.Show()
        setStatus()
        Me.Close()
    End Sub

    Private Sub frmDatabase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If gStatus = 0 Then
            setStatus()
            Application.Exit()
        Else
            resetStatus()
        End If
    End Sub
End Class
